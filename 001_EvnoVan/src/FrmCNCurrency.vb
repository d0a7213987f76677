' Lists the currency records of S_CNCurrency in a grid and lets the user add, edit or delete them.
' loadInfo queries the table, binds the result to dgvInfo and hides the FID key column. Form load,
' an OK result from the edit dialog and a confirmed deletion all call it to refresh the grid. Edit
' and delete act on the first selected row and pass its FID to FrmCNCurrencyEdit or DeleteRows.
' Each handler logs an error and shows it with its own code.
Imports System.Windows.Forms
Imports CommonClass
Public Class FrmCNCurrency

    Private Sub tsClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim _frm As New FrmCNCurrencyEdit
            If _frm.ShowDialog = DialogResult.OK Then
                Call loadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC001")
        End Try
    End Sub

    Private Sub tsMod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMod.Click
        Try
            ' Only the first selected row is handled, because Exit For stops the loop after it, so
            ' a multi-row selection edits just one record.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    Dim _frm As New FrmCNCurrencyEdit
                    ' mUpdate and mFID are set before ShowDialog so the edit form knows which
                    ' record it is changing; cancelling leaves the grid as it was.
                    _frm.mUpdate = True
                    _frm.mFID = dgvInfo.Rows(i).Cells("FID").Value
                    If _frm.ShowDialog = DialogResult.OK Then
                        Call loadInfo()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC002")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    ' The row whose currency-name column equals this literal is refused before any
                    ' confirmation is asked.
                    If dgvInfo.Rows(i).Cells("币别名称").Value = "人民币" Then
                        MessageBox.Show("不能删除本位币！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If MessageBox.Show("您确定要删除此记录？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        ' FID comes from the hidden column, and the grid is reloaded afterwards
                        ' even if DeleteRows caught an error.
                        call DeleteRows(dgvInfo.Rows(i).Cells("FID").Value)
                        Call loadInfo()
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC003")
        End Try
    End Sub
    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            Dim SQL As String = "Delete from S_CNCurrency where FID=" & _fid & ""
            ExecuteQuerys(SQL)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC004")
        End Try
    End Sub
    Private Sub FrmCNCurrency_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadInfo()
    End Sub
    Private Sub loadInfo()
        Try
            Dim dt As New DataTable
            ' The aliases are the column names that tsDel_Click and tsMod_Click pass to Cells, so
            ' renaming one breaks those lookups.
            Dim SQL As String = "Select FID,FCurrency as 币别名称,FExchange as 汇率,FChSign as 中文符号,FEnSign as 英文符号 from S_CNCurrency"
            dt = SelectRecord(SQL).Tables(0)
            dgvInfo.DataSource = dt
            ' FID is hidden rather than left out of the query because the edit and delete handlers
            ' read it from each row.
            dgvInfo.Columns("FID").Visible = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNC005")
        End Try
    End Sub

    Private Sub dgvInfo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellClick
        On Error Resume Next
        ' RowIndex is -1 for a header click, so clicking a column header disables edit and delete.
        If e.RowIndex >= 0 Then
            tsMod.Enabled = True
            tsDel.Enabled = True
        Else
            tsMod.Enabled = False
            tsDel.Enabled = False
        End If
    End Sub
End Class
