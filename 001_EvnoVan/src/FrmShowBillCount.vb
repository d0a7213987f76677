' Lets the user pick which columns of a bill table to count, then hands the choice back to the
' owning FrmShowBillDemand. The constructor stores the table. Load fills the checklist and
' pre-checks any fields saved for the current solution in S_Solution. Enter saves the checked
' names as a comma-separated list, passes them through fStr and calls showCount. sShowBillDemand
' must be set before the form loads because Load reads its SoluctionID; otherwise the resulting
' exception is logged and reported.
Imports CommonClass.ModCommon

Public Class FrmShowBillCount
    Property sShowBillDemand() As FrmShowBillDemand
    Private InfoDt As DataTable
    Private filed As String
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        On Error Resume Next
        Me.Close()
        GC.Collect()
    End Sub

    Private Sub FrmShowBillCount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The first six columns are never offered; with ten columns, indices 6 to 9 give four
            ' choices.
            For intCount As Integer = 6 To InfoDt.Columns.Count - 1
                chklstbField.Items.Add(InfoDt.Columns(intCount).ColumnName)
            Next

            If sShowBillDemand.SoluctionID > 0 Then
                Dim dt As DataTable = CommonClass.ModCommon.SelectRecord("Select S_FiledCountName from S_Solution where SolutionID=" & sShowBillDemand.SoluctionID & "", ConnType.DATA, True).Tables(0)
                If dt.Rows.Count > 0 Then
                    ' Saved names are matched exactly against item text, so a saved name with no
                    ' matching column is ignored.
                    Dim vals() As String = dt.Rows(0)("S_FiledCountName").ToString.Split(",")
                    For k As Integer = 0 To vals.Length - 1
                        For kk As Integer = 0 To chklstbField.Items.Count - 1
                            If vals(k) = chklstbField.Items(kk) Then
                                chklstbField.SetItemChecked(kk, True)
                            End If
                        Next
                    Next
                End If
            End If


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "100005")
        End Try
    End Sub

    Sub New(ByVal _dt As DataTable)
        InitializeComponent()
        ' A Nothing table leaves InfoDt unset, and Load then fails into its error handler.
        If Not _dt Is Nothing Then
            InfoDt = _dt
        End If
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim strValue As String = ""
        Dim intValue As Integer
        Try
            Me.Cursor = Cursors.WaitCursor
            strValue = ""
            filed = ""
            If Not sShowBillDemand Is Nothing Then
                intValue = 0
                For intCount As Integer = 0 To chklstbField.Items.Count - 1
                    If chklstbField.GetItemChecked(intCount) Then
                        strValue &= chklstbField.Items(intCount).ToString & ","
                        intValue += 1
                        ' filed gathers the same names as strValue: strValue is saved to the
                        ' database and filed is passed to the caller.
                        filed += chklstbField.Items(intCount) + ","
                    End If
                Next
                If intValue = 0 Then
                    MessageBox.Show("请选择要统计的字段。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If strValue.Trim <> "" Then
                    ' Drops the trailing comma, so "A,B," becomes "A,B".
                    strValue = strValue.Remove(strValue.Length - 1)

                    ' With no saved solution the choice is still applied below but is not
                    ' persisted.
                    If sShowBillDemand.SoluctionID > 0 Then
                        If Not CommonClass.ModCommon.ExecuteQuerys("Update S_Solution Set S_FiledCountName='" & CheckSQL(strValue) & "' where SolutionID=" & sShowBillDemand.SoluctionID & "", ConnType.DATA, True) Then
                            MessageBox.Show("保存统计字段失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                End If

                If filed.Trim <> "" Then
                    filed = filed.Remove(filed.Length - 1)
                End If
                sShowBillDemand.fStr = filed
                sShowBillDemand.showCount(Nothing)
                Me.Close()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "100006")
        End Try
    End Sub

End Class
