Imports CommonClass.ModCommon

''' <summary>
''' Dialog to add or rename an accounting item (S_CNItem). The caller sets mUpdate and mFID before showing it.
''' </summary>
Public Class FrmCNItemEdit
    ''' <summary>
    ''' Read only when mUpdate is True. It stays -1 otherwise.
    ''' </summary>
    Public Property mFID() As Integer = -1
    Public Property mUpdate() As Boolean = False '是否更新

    Private Sub FrmCNItemEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If mUpdate = True Then
                Dim dt As DataTable = SelectParams("Select * from S_CNItem where FID=?", ConnType.DATA, True, mFID)
                ' A missing row leaves the box empty and the dialog open.
                If dt Is Nothing OrElse dt.Rows.Count <= 0 Then Exit Sub
                txtItem.Text = Nes(dt.Rows(0).Item("FItem"))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNI007")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim tName As String = txtItem.Text.Trim
            If tName = "" Then
                MessageBox.Show("核算项目名称不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            '查重
            Dim dt As DataTable = SelectParams("Select * from S_CNItem where FItem=? And FID<>?", ConnType.DATA, True, tName, If(mUpdate, mFID, -1))
            ' A failed query ends the save without a message.
            If dt Is Nothing Then Exit Sub
            ' An edit excludes its own row through FID<>mFID, so saving an unchanged name passes.
            ' An add passes -1, so any row with the name counts as a duplicate.
            If dt.Rows.Count > 0 Then
                MessageBox.Show("存在相同的核算项目，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim blnOK As Boolean
            If mUpdate = True Then
                blnOK = ExecuteParams("Update S_CNItem set FItem=? where FID=?", ConnType.DATA, True, tName, mFID) >= 0
            Else
                blnOK = ExecuteParams("Insert into S_CNItem(FItem) values (?)", ConnType.DATA, True, tName) >= 0
            End If
            ' DialogResult is set only after a successful write, which closes the dialog. On a
            ' failed write the dialog stays open with its input.
            If blnOK = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNI008")
        End Try
    End Sub
End Class
