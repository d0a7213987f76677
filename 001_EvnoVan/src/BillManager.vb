' Shows each bill rule from S_BillRule in a grid, with per-rule counts taken from S_BillManager.
' On load, loadInfo copies every rule into a freshly built DataTable. For each row it calls
' getNoteStates five times, once per count column, and binds either that table or a
' caller-supplied one. Grid columns are then styled by position. Double-clicking the grid opens a
' number filter and, on OK, a search form built from that filter. Row headers are painted with
' 1-based row numbers.
Imports CommonClass

Public Class BillManager
    ''' <summary>
    ''' Set by loadInfo to the raw rule query result, overwritten on every reload.
    ''' </summary>
    Public ds As DataSet
    Dim fnoteName As String
#Region "子过程"

    Private Sub BillManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call loadInfo()
    End Sub

    ''' <summary>
    ''' Counts S_BillManager rows for one note ID and rule ID. When vstate is given, the count is
    ''' narrowed to that BillState. Callers pass Integer states, which become strings such as "0"
    ''' and "-1". Because those are not empty, even state 0 adds a filter; only omitting the
    ''' argument counts every state.
    ''' </summary>
    Private Function getNoteStates(ByVal _NoteID As String, ByVal rID As Integer, Optional ByVal vstate As String = "") As String
        Try
            Dim ds As DataSet
            Dim Sql As String = "SELECT count(BillState) AS CountStates FROM S_BillManager Where " & _
                                "FNoteID='" & Replace(_NoteID, "'", "''") & "' And FRuleID=" & rID & ""
            If vstate <> "" Then
                ' A non-numeric vstate throws here, and the caller gets an empty string.
                Sql = Sql & " And BillState=" & CInt(vstate)
            End If
            ds = SelectRecord(Sql, ConnType.DATA, True)
            If ds Is Nothing Then Return ""
            ' A COUNT query normally yields one row, so this only guards an empty result table.
            If ds.Tables(0).Rows.Count = 0 Then Return "0"
            Return Fun.Nes(ds.Tables(0).Rows(0).Item("CountStates"))
        Catch ex As Exception
            ' Any failure, including a failed query, is logged and shows as an empty cell.
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' selectID is a grid row index; -1 and 0 leave the selection unchanged. A non-null ddt is
    ''' bound instead of the built table, but the rule query and every count query still run.
    ''' </summary>
    Public Sub loadInfo(Optional ByVal selectID As Integer = -1, Optional ByVal ddt As DataTable = Nothing)
        Try


            ' Columns added by name only hold strings, and their order fixes the positions used
            ' when styling the grid below.
            Dim tbath As New DataTable()
            Dim row As DataRow = Nothing

            tbath.Columns.Add("编号")
            tbath.Columns.Add("规则名称")
            tbath.Columns.Add("票据名称")
            tbath.Columns.Add("已开单")
            tbath.Columns.Add("已作废")
            tbath.Columns.Add("已打印")
            tbath.Columns.Add("限额")
            tbath.Columns.Add("字段名称")
            tbath.Columns.Add("设置人")
            tbath.Columns.Add("总计")
            tbath.Columns.Add("剩余数")
            tbath.Columns.Add("状态")
            tbath.Columns.Add("FNoteID")

            ' FState 0 is shown as 已启用 and any other value as 未启用. The five count columns start as
            ' 0 here and are filled per row later.
            ds = SelectRecord("select " & _
                                    "ID as 编号," & _
                                    "FBillName as 规则名称," & _
                                    "FNoteName as 票据名称," & _
                                    "0 as 已开单 ," & _
                                    "0 as 已作废," & _
                                    "0 as 已打印," & _
                                    " FNoteLimitMoney as 限额," & _
                                     "FNoteFiled as 字段名称," & _
                                      " FUser as 设置人," & _
                                       "0 as 总计," & _
                                        "0 as 剩余数," & _
                                        "iif(FState=0,'已启用','未启用')as 状态," & _
                                        "FNoteID " & _
                                        "from S_BillRule ", ConnType.DATA, True)

            ' If the query returned Nothing, this line throws and the Catch reports error 62001.
            If ds.Tables(0).Rows.Count > 0 Then
                For Index As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    row = tbath.NewRow()
                    row.Item("编号") = Fun.Nes(ds.Tables(0).Rows(Index).Item("编号"))
                    row.Item("规则名称") = Fun.Nes(ds.Tables(0).Rows(Index).Item("规则名称"))
                    row.Item("票据名称") = Fun.Nes(ds.Tables(0).Rows(Index).Item("票据名称"))
                    
                    ' Each rule runs five separate count queries. State 0 fills 已开单, state 2 fills
                    ' 已作废 and state 1 fills 已打印.
                    row.Item("已开单") = getNoteStates(Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID")), Fun.Nes(ds.Tables(0).Rows(Index).Item("编号")), 0)
                    row.Item("已作废") = getNoteStates(Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID")), Fun.Nes(ds.Tables(0).Rows(Index).Item("编号")), 2)
                    row.Item("已打印") = getNoteStates(Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID")), Fun.Nes(ds.Tables(0).Rows(Index).Item("编号")), 1)

                    row.Item("限额") = Fun.Nes(ds.Tables(0).Rows(Index).Item("限额"))
                    row.Item("字段名称") = Fun.Nes(ds.Tables(0).Rows(Index).Item("字段名称"))
                    row.Item("设置人") = Fun.Nes(ds.Tables(0).Rows(Index).Item("设置人"))
                    ' No state argument, so 总计 counts all BillState values for the rule.
                    row.Item("总计") = getNoteStates(Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID")), Fun.Nes(ds.Tables(0).Rows(Index).Item("编号")))
                    ' State -1 fills 剩余数.
                    row.Item("剩余数") = getNoteStates(Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID")), Fun.Nes(ds.Tables(0).Rows(Index).Item("编号")), -1)
                    row.Item("状态") = Fun.Nes(ds.Tables(0).Rows(Index).Item("状态"))
                    row.Item("FNoteID") = Fun.Nes(ds.Tables(0).Rows(Index).Item("FNoteID"))
                    tbath.Rows.Add(row)
                Next
            End If



            ' Styling indexes columns 0 to 12, so a ddt with fewer columns throws and ends in the
            ' 62001 message.
            With dgvManager
                If ddt Is Nothing Then
                    .DataSource = tbath
                Else
                    .DataSource = ddt
                End If
                For Index As Integer = 0 To .Columns.Count - 1
                    .Columns(Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Next
                .Columns(0).Width = 30  '编号
                .Columns(1).Width = 95
                .Columns(2).Width = 95
                .Columns(3).Width = 70
                .Columns(4).Width = 70
                .Columns(5).Width = 70
                .Columns(6).Width = 70
                .Columns(7).Width = 95
                .Columns(8).Width = 85
                .Columns(9).Width = 60
                .Columns(10).Width = 70
                .Columns(11).Width = 60

                ' The ID column and the FNoteID column stay bound but are hidden.
                .Columns(0).Visible = False
                .Columns(12).Visible = False

                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).DefaultCellStyle.Format = "n2"
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' A selectID beyond the last row throws and is reported through the Catch.
                If selectID <> -1 And selectID <> 0 Then .Rows(selectID).Selected = True
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62001", "", "")
        End Try
    End Sub

    Private Sub dgvManager_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvManager.RowPrePaint
        Try
            ' Removing only the Focus part stops the dotted focus rectangle from being drawn on
            ' the current cell.
            e.PaintParts = DataGridViewPaintParts.All And Not DataGridViewPaintParts.Focus
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62002", "", "")
        End Try
    End Sub

    Private Sub dgvManager_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvManager.CellDoubleClick
        Try
            ' The clicked cell is not used, so a double-click anywhere, headers included, opens
            ' the filter once the grid has rows.
            If dgvManager.Rows.Count = 0 Then Exit Sub
            Dim fs As New FrmNumberFilter()
            If fs.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The search form receives the filter dialog itself. fs is disposed only after the
                ' search form closes, so it stays usable while the search form is open.
                Dim f As New FrmSearchBill(fs)
                f.ShowDialog()
                f.Dispose()
            End If
            fs.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "62003", "", "")
        End Try
    End Sub

#End Region

    Private Sub dgvManager_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvManager.RowPostPaint
        ' The text area is the row header width minus 4 pixels, leaving a small gap before the
        ' first cell.
        Dim rectangle As Rectangle = New Rectangle(e.RowBounds.Location.X, _
       e.RowBounds.Location.Y, dgvManager.RowHeadersWidth - 4, e.RowBounds.Height)

        ' RowIndex is zero-based, so the first row shows "1", right-aligned and vertically
        ' centred.
        System.Windows.Forms.TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
            dgvManager.RowHeadersDefaultCellStyle.Font, rectangle, dgvManager.RowHeadersDefaultCellStyle.ForeColor, _
            TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub
End Class
