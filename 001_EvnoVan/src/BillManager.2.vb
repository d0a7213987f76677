' Lists each bill rule with its counts of issued, cancelled, printed and remaining bills, and lets
' the user drill into bills through a filter dialog. loadInfo runs the query, keeps the result in
' ds, binds the grid and lays out its columns by position. The paint handlers suppress the focus
' rectangle and draw 1-based row numbers in the row header. Each handler logs any exception and
' shows it with its own code from 62001 to 62003.
Imports CommonClass.ModCommon

Public Class BillManager
    Public ds As DataSet
    Dim fnoteName As String

    Private Sub BillManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadInfo(-1, Nothing)
    End Sub

    ''' <summary>
    ''' A non-null ddt is bound instead of the query result, but the query still runs and refreshes
    ''' ds. The column setup below indexes columns 0 to 11, so ddt needs the same layout.
    ''' </summary>
    Public Sub loadInfo(Optional ByVal selectID As Integer = -1, Optional ByVal ddt As DataTable = Nothing)
        Try
            ' The left joins leave the view columns null for rules with no matching view row, and
            ' iif/IsNull turns those into '0'. 剩余数 counts s_billManager rows for the same FNoteID
            ' whose BillState is -1.
            ds = SelectRecord("select ID as 编号,FNoteName as 票据名称" & _
                                    ",iif(IsNull(NewStates),'0',NewStates)as 已开单 " & _
                                    ",iif(IsNull(CancelStates),'0',CancelStates) as 已作废" & _
                                    ",iif(IsNull(PrintStates),'0',PrintStates)as 已打印" & _
                                    ", FNoteLimitMoney as 限额,FNoteFiled as 字段名称" & _
                                    ", FUser as 设置人,iif(IsNull(CountStates),'0',CountStates) as 总计" & _
                                    ",(select Count(ID)as sCount from s_billManager Where FNoteID=r.FNoteID And BillState=-1) as 剩余数" & _
                                    ",iif(FState=0,'已启用','未启用')as 状态,r.FNoteID" & _
                                    " from (((S_BillRule r left join V_NewBillState v" & _
                                    " on r.FNoteID=v.FNoteID) left join V_CancelBillState c" & _
                                    " on r.FNoteID=c.FNoteID) left join V_CountsState t" & _
                                    " on r.FNoteID=t.FNoteID)  left join V_PrintState p" & _
                                    " on r.FNoteID=p.FNoteID ", ConnType.DATA, True)
            With dgvManager
                If ddt Is Nothing Then
                    .DataSource = ds.Tables(0)
                Else
                    .DataSource = ddt
                End If

                For i As Integer = 0 To .Columns.Count - 1
                    .Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Next
                .Columns(0).Width = 40 '编号
                .Columns(1).Width = 170 '票据名称
                .Columns(2).Width = 70 '已开单
                .Columns(3).Width = 70 '已作废
                .Columns(4).Width = 70 '已打印
                .Columns(5).Width = 70 '限额
                .Columns(6).Width = 100  '字段名称
                .Columns(7).Width = 90   '设置人
                .Columns(8).Width = 60  '总计
                .Columns(9).Width = 70  '剩余数
                .Columns(10).Width = 60  '状态
                ' Column 0 (ID) and column 11 (FNoteID) stay in the data but are hidden.
                .Columns(0).Visible = False
                .Columns(11).Visible = False
                '设置列的对齐方式
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' "n2" shows the limit with two decimals and group separators, e.g. 1500 as
                ' 1,500.00.
                .Columns(5).DefaultCellStyle.Format = "n2"
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' selectID is a row index, not an ID. Both -1 and 0 skip selection, so row 0 is
                ' never selected here. An index past the last row throws and is reported as 62001.
                If selectID <> -1 And selectID <> 0 Then
                    .Rows(selectID).Selected = True
                End If
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62001", "", "")
        End Try
    End Sub

    Private Sub dgvManager_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvManager.RowPrePaint
        Try
            ' Every part except Focus is painted, so no focus rectangle is drawn around the
            ' current cell.
            e.PaintParts = DataGridViewPaintParts.Background Or _
                                DataGridViewPaintParts.Border Or _
                                DataGridViewPaintParts.ContentBackground Or _
                                DataGridViewPaintParts.ContentForeground Or _
                                DataGridViewPaintParts.ErrorIcon Or _
                                DataGridViewPaintParts.SelectionBackground
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62002", "", "")
        End Try
    End Sub

    Private Sub dgvManager_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvManager.CellDoubleClick
        Try
            ' The clicked row and cell are not read. Any double-click on a non-empty grid opens
            ' the filter dialog.
            If dgvManager.Rows.Count = 0 Then Exit Sub
            Dim r As New FrmNumberFilter
            If r.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The search dialog opens only when the filter dialog returns OK, and it receives
                ' the filter form itself.
                Dim rep As New FrmSearchBill(r)
                rep.ShowDialog()
                rep.Dispose()
            End If
            ' The filter form is disposed only after the search dialog has closed, so it stays
            ' alive while that dialog is shown.
            r.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62003", "", "")
        End Try
    End Sub

    Private Sub dgvManager_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvManager.RowPostPaint
        ' The text box covers the row header minus 4 pixels, which keeps right-aligned numbers off
        ' the header's right edge.
        Dim rect As Rectangle = New Rectangle(e.RowBounds.Location.X, _
                                              e.RowBounds.Location.Y, _
                                              dgvManager.RowHeadersWidth - 4, _
                                              e.RowBounds.Height)

        ' RowIndex is zero-based, so the first row is labelled "1".
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, _
                              dgvManager.RowHeadersDefaultCellStyle.Font, _
                              rect, dgvManager.RowHeadersDefaultCellStyle.ForeColor, _
                              TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub
End Class
