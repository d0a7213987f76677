''' <summary>Asked on exit when ini key DBBackup is True: OK goes on to save a copy of the data file.</summary>
Public Class FrmDbBackUp : Inherits Form
    Public Sub New()
        Me.Text = "数据备份"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(320, 110)
        Dim lab As New Label With {.Text = "退出前是否备份当前的数据？", .Location = New Point(20, 25), .AutoSize = True}
        Dim btnOK As New Button With {.Text = "备份", .DialogResult = DialogResult.OK}
        Dim btnNo As New Button With {.Text = "不备份", .DialogResult = DialogResult.Cancel}
        btnOK.SetBounds(130, 70, 80, 25) : btnNo.SetBounds(225, 70, 80, 25)
        Me.Controls.AddRange(New Control() {lab, btnOK, btnNo})
        Me.AcceptButton = btnOK : Me.CancelButton = btnNo
    End Sub
End Class
