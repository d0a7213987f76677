''' <summary>
''' The error dialog of ModCommon.MsgShow: the caller's message and error code, with the
''' exception's text below it.
''' </summary>
Public Class frmMsg
    Inherits System.Windows.Forms.Form

    Private lblInfo As New Label
    Private txtDetail As New TextBox
    Private WithEvents btnOK As New Button

    Public Sub New(ByVal ex As Exception, ByVal code As String, ByVal info As String, ByVal title As String)
        Me.Text = title
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(420, 260)

        lblInfo.SetBounds(12, 12, 396, 40)
        ' An empty info falls back to a generic error sentence; the code is appended either way.
        lblInfo.Text = IIf(info = "", "程序出现错误。", info) & "  错误代码：" & code
        txtDetail.SetBounds(12, 56, 396, 160)
        txtDetail.Multiline = True
        txtDetail.ReadOnly = True
        txtDetail.ScrollBars = ScrollBars.Vertical
        ' A null exception leaves the box empty; otherwise the message comes first and ToString
        ' repeats it with the exception type and stack trace.
        If Not ex Is Nothing Then txtDetail.Text = ex.Message & vbCrLf & vbCrLf & ex.ToString
        btnOK.SetBounds(333, 224, 75, 26)
        btnOK.Text = "确定"
        ' Under ShowDialog a click closes the form with OK, and AcceptButton makes Enter do the
        ' same.
        btnOK.DialogResult = DialogResult.OK
        Me.AcceptButton = btnOK
        Me.Controls.AddRange(New Control() {lblInfo, txtDetail, btnOK})
    End Sub

End Class
