' Confirmation dialog that closes with OK only when the typed text matches lblShowWord, and with
' No on cancel.
Imports CommonClass.ModCommon
Imports System.Windows.Forms

Public Class FrmCNClearAcct

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Both sides are trimmed but compared case-sensitively, so "abc " matches "abc" while
            ' "ABC" does not.
            If txtWord.Text.Trim() = lblShowWord.Text.Trim() Then
                Me.DialogResult = DialogResult.OK
            Else
                ' DialogResult stays unset here, so the dialog remains open for another try.
                MessageBox.Show("输入的文字不正确，无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtWord.SelectAll()
                txtWord.Focus()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNClearAcct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ActiveControl = txtWord
        txtWord.Focus()
    End Sub
End Class
