Imports CommonClass
Imports CommonClass.ModCommon

''' <summary>Tools > Change password: the logged-in user changes his own password (S_Users.UserPwd).</summary>
Public Class FrmUpdatePwd : Inherits Form
    ''' <summary>
    ''' All three boxes are masked and limited to 20 characters by the loop below.
    ''' </summary>
    Private txtOld As New TextBox, txtNew As New TextBox, txtConfirm As New TextBox
    Private WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New()
        Me.Text = "修改密码"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(290, 170)
        Dim y As Integer = 18
        ' Each label and box pair sits on its own row, 34 pixels apart, at y = 18, 52 and 86.
        For Each p As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() { _
                New KeyValuePair(Of String, TextBox)("原密码：", txtOld), New KeyValuePair(Of String, TextBox)("新密码：", txtNew), _
                New KeyValuePair(Of String, TextBox)("确认新密码：", txtConfirm)}
            Me.Controls.Add(New Label With {.Text = p.Key, .Location = New Point(15, y + 3), .AutoSize = True})
            p.Value.SetBounds(100, y, 170, 21) : p.Value.PasswordChar = "*"c : p.Value.MaxLength = 20
            Me.Controls.Add(p.Value)
            y += 34
        Next
        btnOK.Text = "确定" : btnOK.SetBounds(110, 130, 75, 25)
        ' Cancel closes the dialog through its DialogResult. OK has none, so a failed check leaves
        ' the dialog open.
        btnCancel.Text = "取消" : btnCancel.SetBounds(195, 130, 75, 25) : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {btnOK, btnCancel})
        Me.AcceptButton = btnOK : Me.CancelButton = btnCancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' One key, derived from PwdStr, encodes both the typed old password for comparison and
            ' the new one for storage.
            Dim key As String = mdlBase64.SelectEncryptKey(Fun.PwdStr)
            Dim ds As DataSet = SelectRecord("Select UserPwd From S_Users Where ID=" & Fun.mUserID)
            ' If the user row is missing, the handler ends with no message.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then Exit Sub
            ' The stored text is never decoded. Instead, the typed old password is encoded and the
            ' two encoded strings are compared.
            If Fun.Nes(ds.Tables(0).Rows(0)("UserPwd")) <> mdlBase64.Encode(txtOld.Text, key) Then
                MessageBox.Show("原密码不正确。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtOld.SelectAll() : txtOld.Focus()
                Exit Sub
            End If
            ' This check runs only after the old password matched.
            If txtNew.Text <> txtConfirm.Text Then
                MessageBox.Show("两次输入的新密码不一致。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtConfirm.SelectAll() : txtConfirm.Focus()
                Exit Sub
            End If
            ' A return of 0 rows gives no message and keeps the dialog open.
            If ExecuteParams("Update S_Users Set UserPwd=? Where ID=?", ConnType.DATA, Nothing, mdlBase64.Encode(txtNew.Text, key), Fun.mUserID) > 0 Then
                MessageBox.Show("密码修改成功。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the modal dialog and reports OK to the caller.
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "88005", "修改密码出错。", "")
        End Try
    End Sub
End Class
