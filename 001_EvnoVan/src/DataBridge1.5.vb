' A designer-generated form part that frees its component container on disposal and holds fields
' for note images, print preview and money unit labels.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports CommonClass.DbHelperADO
Imports ET99_MODLib


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on explicit disposal; the Finally still runs base disposal
            ' if this throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

#Region "MDI AccountingSys"

#Region "Note Widget "
    Private _PrintBackImg As Integer
    Private _BackColor As Integer
    Private _ImgWidth As Integer
    Private _ImgHeight As Integer
    Private _BackImg As Image
#End Region
#End Region
#Region "Printing"
    Dim frmView As FrmPreView
    Dim _offSet As Integer


#End Region
#Region "CMC7"
    ''' <summary>
    ''' Splits into fourteen place labels, one per digit, from the highest 千 down to 元, 角 and 分.
    ''' </summary>
    Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
#End Region
End Class
