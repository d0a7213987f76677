' Maps keyboard shortcuts on the journal form to its toolbar handlers, and opens a modal property
' dialog for the current journal type.
Imports System.Data.OleDb
Imports CommonClass.ModCommon
Imports CommonClass

Partial Public Class FrmCNJournal

    Private Enum eDataBaseType
        KisBiaozhunMini
        KisPro
        K3
        EAS
    End Enum

    ''' <summary>
    ''' A matched key runs its handler and returns True, so the key goes no further; any other key
    ''' falls through to the base form.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        Dim strFun As String = ""
        ' Handlers called from here receive Nothing for both sender and event arguments.
        Dim sender As Object = Nothing
        Dim e As EventArgs = Nothing


        Select Case keyData
            Case Keys.Control + Keys.Q
                tsPrint_Click(sender, e)
                Return True
            Case Keys.Control + Keys.A
                tsAdd_Click(sender, e)
                Return True
            Case Keys.Control + Keys.S
                tsEdit_Click(sender, e)
                Return True
            Case Keys.Control + Keys.D
                tsDel_Click(sender, e)
                Return True
            ' F5 calls LoadJourInfo directly rather than a toolbar click handler.
            Case Keys.F5
                LoadJourInfo()
                Return True
            Case Keys.Control + Keys.F
                tsFilter_Click(sender, e)
                Return True
            Case Else
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    '弹出属性窗体
    Private Sub tsProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsProperty.Click
        Try
            ' The dialog gets this form and the journal type and blocks until it is closed, then
            ' it is disposed; any exception is written to the error log instead of propagating.
            Dim _Frm As New FrmCNProperty(Me)
            _Frm.JourType = _jourType
            _Frm.ShowDialog()
            _Frm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())

        End Try

    End Sub

End Class
