''' <summary>Help > About: the program's name, version and the data file in use.</summary>
Public Class frmAbout : Inherits Form
    Public Sub New()
        Me.Text = "关于"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 150)
        Me.Icon = CommonClass.ModCommon.GetIcon()
        Dim lab As New Label With {.Location = New Point(20, 20), .Size = New Size(320, 80)}
        ' The version is Application.ProductVersion, the assembly's product version. The data-file
        ' line shows dbFile as it stands when the dialog is built.
        lab.Text = "万能票据" & vbCrLf & vbCrLf & "版本：" & Application.ProductVersion & vbCrLf & "数据文件：" & dbFile
        ' The button's DialogResult closes the dialog, and as AcceptButton it also answers Enter.
        Dim btnOK As New Button With {.Text = "确定", .DialogResult = DialogResult.OK}
        btnOK.SetBounds(265, 112, 75, 25)
        Me.Controls.AddRange(New Control() {lab, btnOK})
        Me.AcceptButton = btnOK
    End Sub
End Class
