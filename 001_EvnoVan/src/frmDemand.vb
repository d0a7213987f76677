' Holds the designer-side declarations of a Windows Forms form. It declares toolbar buttons and
' split buttons with menu items, a grid with a check-box column, a print preview dialog and a grid
' printer. It also holds public data holders, printing and layout settings, and the MainMenuClick
' event. Dispose releases the designer's component container before the base form cleans up.
Imports CommonClass
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports EvnoVan.DemandPrint

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsProperty As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tsRecover As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsChooseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsInverse As System.Windows.Forms.ToolStripButton
    Friend WithEvents QueryMenu As System.Windows.Forms.MainMenu
    Friend WithEvents tsLook As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCount As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgHead As System.Windows.Forms.DataGridView
    Friend WithEvents choose As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents tsCheckExpress As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCheckInvoices As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsNewNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPrintSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents tsPrint2 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsListPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPreview2 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsListPreView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPrint As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Starts as Nothing, so it must be assigned before anything prints through it.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter

    ''' <summary>
    ''' These are public, so code outside the form can read or replace them; each starts as Nothing.
    ''' </summary>
    Public ds As DataSet
    Public dt As DataTable
    Public dataT As DataTable
    Public Event MainMenuClick As MainMenuClickEventHandler

    Private dat As DataTable

    Private labBillName As System.Windows.Forms.Label
    Private BillTextName As String
    ''' <summary>
    ''' Status texts for a bill meaning voided, printed and issued, kept as constants so every
    ''' comparison uses the same string.
    ''' </summary>
    Private Const BillCancel As String = "已作废"
    Private Const BillPrint As String = "已打印"
    Private Const NewBill As String = "已开单"
#Region "打印"

#Region "属性"
    Public fStr As String
    ''' <summary>
    ''' Print background settings are held as plain integers, and the image field starts as Nothing
    ''' until set.
    ''' </summary>
    Private _PrintBackImg As Integer
    Private _BackColor As Integer
    Private _ImgWidth As Integer
    Private _ImgHeight As Integer

    Private _BackImg As Image
#End Region

#End Region

#Region "行间线颜色"
    ''' <summary>
    ''' Widths for the year, month and day labels plus an offset, all zero until assigned.
    ''' </summary>
    Private lblShowYearWidth As Integer
    Private lblShowMonthWidth As Integer
    Private lblShowDayWidth As Integer
    Private _offSet As Integer
#End Region

#Region "网点DataGridViewColUnit类定义"
    ''' <summary>
    ''' Fourteen comma-separated place-value units, read from the highest place down. Split on
    ''' commas, index 11 is 元 (units), 12 is 角 (tenths) and 13 is 分 (hundredths), so twelve integer
    ''' places fit before the decimal point.
    ''' </summary>
    Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
#End Region

    Private _sf As System.Drawing.Font

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer; the base
        ' call runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
