' Saves and restores four checkbox options for automatic bank deposit matching in the table
' S_CNBankAutoCheck. On load, the first row of the table is read into the checkboxes. OK replaces
' the table's contents with one row built from the current checkbox states, then closes the form.
Imports CommonClass
Public Class FrmCNBankDepositAuto

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strSql As String = ""
            strSql = "Delete from S_CNBankAutoCheck"
            ' The insert runs only if the delete reports success. A successful save therefore
            ' leaves just the row written here, and a failed insert leaves the table empty.
            If ModCommon.ExecuteQuerys(strSql, ModCommon.ConnType.DATA, True) Then
                strSql = "Insert into S_CNBankAutoCheck(FDate,FSummary,FClearingForm,FSettlement) values (" & (sNes(cbDate.Checked)) & "," & (sNes(cbSummary.Checked)) & "," & (sNes(cbBankSettlement.Checked)) & "," & (sNes(cbSettleNum.Checked)) & ")"
                If ModCommon.ExecuteQuerys(strSql, ModCommon.ConnType.DATA, True) Then
                    ' DialogResult is set to OK only when both statements succeed, so the caller
                    ' can tell a saved result from a plain close.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
            ' The form closes whether or not the save succeeded.
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub

    Private Sub FrmCNBankDepositAuto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strsql As String = ""
            Dim dt As DataTable = Nothing
            strsql = "Select * from S_CNBankAutoCheck"
            dt = ModCommon.SelectRecord(strsql, ModCommon.ConnType.DATA, True).Tables(0)
            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    ' Only row 0 is read; an empty table leaves the checkboxes at their designer
                    ' defaults. Each stored value goes through CInt and then bNes, and the result
                    ' is negated before it is assigned to Checked.
                    cbBankSettlement.Checked = Not bNes(CInt(dt.Rows(0).Item("FClearingForm")))
                    cbDate.Checked = Not bNes(CInt(dt.Rows(0).Item("FDate")))
                    cbSettleNum.Checked = Not bNes(CInt(dt.Rows(0).Item("FSettlement")))
                    cbSummary.Checked = Not bNes(CInt(dt.Rows(0).Item("FSummary")))
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
