' Lets the user choose one voucher template for the bill type held in mType and saves that choice.
' On load, the combo box is filled from S_CNKingdeeVoucher (showing FName, with FGuid as the
' value), and any choice already saved for mType is preselected. OK deletes the saved rows for
' mType, then inserts the selected FGuid as FNoteID. The form closes with DialogResult OK only if
' both statements succeed. mType must be set before the form loads, because the load query filters
' on it.
Imports CommonClass.ModCommon

Public Class FrmCNKingdeeVoucher

    Public Property mType() As Integer = 0

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            If Me.cbVoucher.SelectedIndex = -1 Then
                MessageBox.Show("请选择凭证模板。", "信息提示", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim sql As String = ""
            ' Every row for mType is removed first, so after the insert the new row is the only
            ' saved choice for that type.
            sql = "Delete from S_CNBillVoucher where FType=" & mType & ""
            If ExecuteQuerys(sql) Then
                ' Single quotes are doubled so the value can be embedded as a SQL string literal.
                sql = "Insert into S_CNBillVoucher(FNoteID,FType) values ('" & Replace(Convert.ToString(cbVoucher.SelectedValue), "'", "''") & "'," & mType & ")"
                If ExecuteQuerys(sql) Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            End If
            ' Reached when either the delete or the insert reports failure.
            MessageBox.Show("选择凭证模板出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub


    Private Sub FrmCNKingdeeVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitInfo()
    End Sub

    Private Sub InitInfo()
        Try
            Dim sql As String = ""

            Dim ds As DataTable = Nothing
            sql = "Select * from S_CNKingdeeVoucher"
            ds = SelectRecord(sql).Tables(0)
            cbVoucher.DataSource = ds
            cbVoucher.DisplayMember = "FName"
            cbVoucher.ValueMember = "FGuid"


            sql = "Select * from S_CNBillVoucher where FType=" & mType & ""
            ds = SelectRecord(sql).Tables(0)

            If ds IsNot Nothing AndAlso ds.Rows.Count > 0 Then
                ' Only the first saved row for mType is used to preselect the template.
                cbVoucher.SelectedValue = ds.Rows(0)("FNoteID")
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

End Class
