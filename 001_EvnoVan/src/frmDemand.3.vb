' Manages the bill list grid dgHead: it pivots per-field value rows into one row per InfoID, voids
' and restores checked bills in BillManager, exports the visible columns to Excel in their display
' order, and keeps the toolbar, menus and row colours in step with each bill's state. The grid
' routines share one column layout: column 0 holds the check box, column 1 the InfoID, and column
' 5 the state text compared with BillCancel. After voiding or restoring, showHide re-reads column
' 5 of the selected row to swap the Cancel and Recover buttons. Where BillID is set it takes
' precedence over NoteID when choosing the template and filter target.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Management

Imports CommonClass.ModCommon
Imports System.Math
Imports System.drawing
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports EvnoVan.mdlUtility
Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form


    ''' <summary>
    '''     单据关闭时，不可操作工具栏、菜单、功能键
    '''     (注意，单据关闭时，可操作(切换页、查看) 单据操作工具条上的按钮、菜单、功能键，但不操作汇总单的。)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NoteIsAliveEnabled()
        ' Ten toolbar buttons and nine menu items, each looked up by key in MenuItemA_D, all
        ' follow _NoteIsAlive together; any button or item not listed here keeps its state.
        Me.tsPreview2.Enabled = _NoteIsAlive
        Me.tsPrint2.Enabled = _NoteIsAlive
        Me.tsRecover.Enabled = _NoteIsAlive
        Me.tsCancel.Enabled = _NoteIsAlive
        Me.tsChooseAll.Enabled = _NoteIsAlive
        Me.tsInverse.Enabled = _NoteIsAlive
        Me.tsRefresh.Enabled = _NoteIsAlive
        Me.tsDelete.Enabled = _NoteIsAlive
        Me.tsUpdate.Enabled = _NoteIsAlive
        Me.tsLook.Enabled = _NoteIsAlive
        CType(MenuItemA_D("PrintView"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("Print"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("Update"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("Del"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("Refresh"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("Look"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("AllSelect"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("AllReSelect"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
        CType(MenuItemA_D("BillCancels"), System.Windows.Forms.MenuItem).Enabled = _NoteIsAlive
    End Sub

    Private Sub showHide()
        Try
            Dim i As Integer
            ' Every selected row is visited, so with several rows selected the last one in grid
            ' order decides the buttons. A Nothing in column 5 makes ToString throw; the catch
            ' only logs, so the buttons keep whatever was set before.
            For i = 0 To Me.dgHead.Rows.Count - 1
                If Me.dgHead.Rows(i).Selected Then
                    If Me.dgHead.Rows(i).Cells(5).Value.ToString.Trim = BillCancel Then '已作废
                        Me.tsCancel.Visible = False
                        Me.tsRecover.Visible = True
                        Me.tsUpdate.Enabled = False
                    Else
                        Me.tsCancel.Visible = True
                        Me.tsRecover.Visible = False
                        Me.tsUpdate.Enabled = True
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pivots gt, which has one row per field value, into one row per InfoID. For example, input
    ''' rows (InfoID 5, FName "Payer", FContext "X") and (InfoID 5, FName "Amount") become a single
    ''' row with d.InfoID 5 and one column each for Payer and Amount. Any exception is logged and
    ''' yields Nothing.
    ''' </summary>
    Public Function ProcedureData(ByVal gt As DataTable) As DataTable
        Try
            '重组数据源
            Dim Ndt As DataTable = New DataTable '新的DataTable
            Dim gid As Integer = 0, gname As String = "", gtype As Integer = 0
            Dim Status As String = ""
            Dim dr As DataRow
            Dim tIntDate As Date
            Dim fData() As DataRow
            tIntDate = Now
            dr = Nothing

            Ndt.Columns.Add("d.InfoID")
            Ndt.Columns.Add("FWhoNewBill")
            Ndt.Columns.Add("FWho")
            Ndt.Columns.Add("FNoteNum")
            Ndt.Columns.Add("BillState")
            Ndt.Columns.Add("Dates")
            Dim dts As DataTable = Nothing
            ' Field definitions come from the template database of BillID when it is set,
            ' otherwise of NoteID; a failed connection returns Nothing before any rows are built.
            If (BillID = "") Then
                If Not OpenConnections(ReadLinkIni_NotePath(NoteID), ConnType.Template) Then Return Nothing
                dts = SelectRecord("Select distinct FGuid,FDataType,FName From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(NoteID, "'", "''") & "'", ConnType.Template, True).Tables(0)
            Else
                If Not OpenConnections(ReadLinkIni_NotePath(BillID), ConnType.Template) Then Return Nothing
                dts = SelectRecord("Select distinct FGuid,FDataType,FName From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(BillID, "'", "''") & "'", ConnType.Template, True).Tables(0)
            End If

            If dts Is Nothing Then Return Nothing
            For i = 0 To dts.Rows.Count - 1
                ' Each defined field becomes a column in definition order. A name that appears
                ' twice or matches one of the six fixed columns makes Add throw, and the catch
                ' returns Nothing.
                Ndt.Columns.Add(dts.Rows(i)("FName"))
            Next

            For Each drs As DataRow In gt.Rows
                gid = vNes(drs("InfoID"))
                gname = Nes(drs("FName"))
                ' The data type is matched by FGuid. With no match, gtype keeps the value from the
                ' previous input row, which is 0 for the first row.
                fData = dts.Select("FGuid='" & Nes(drs("FGuid")) & "'")
                If fData.Length > 0 Then
                    gtype = vNes(fData(0)("FDataType"))
                End If

                ' A field name missing from the template still gets its own column, added on the
                ' fly.
                If Not Ndt.Columns.Contains(gname) Then '如果列不存在
                    Ndt.Columns.Add(gname)
                End If
                ' GetRow scans every output row, so the pivot does work proportional to input rows
                ' times output rows.
                dr = GetRow(Ndt, gid)
                If dr Is Nothing Then
                    dr = Ndt.NewRow
                    dr("d.InfoID") = gid
                    Ndt.Rows.Add(dr)
                End If
                ' For numeric fields the test is done on FContext, but the displayed text is
                ' FIntContext formatted with idsCurFmt. Any other type keeps FContext as text.
                If gtype = 1 Then '数字，转换成千份位
                    If IsNumeric(drs("FContext")) Then
                        dr(gname) = Format(vNes(drs("FIntContext")), idsCurFmt)
                    Else
                        dr(gname) = Nes(drs("FContext"))
                    End If
                Else
                    dr(gname) = Nes(drs("FContext"))
                End If

                ' A BillState other than 0, 1 or 2 leaves Status as it was for the previous input
                ' row, which starts as an empty string.
                Select Case vNes(drs("BillState"))
                    Case 0 'NewBill
                        Status = NewBill
                    Case 1 'BillPrint
                        Status = BillPrint
                    Case 2 'BillCancel
                        Status = BillCancel
                End Select
                ' These header values are rewritten by every input row of the same InfoID, so the
                ' last row wins.
                dr("FWhoNewBill") = Nes(drs("FWhoNewBill"))
                dr("FWho") = Nes(drs("FWho"))
                dr("FNoteNum") = Nes(drs("FNoteNum"))
                dr("BillState") = Status
                ' An empty FDate reuses the previous row's date, which starts as the current time;
                ' the stored text is always yyyy-MM-dd.
                If Nes(drs("FDate")) <> "" Then
                    tIntDate = CDate(Nes(drs("FDate")))
                End If
                dr("Dates") = Format(tIntDate, "yyyy-MM-dd")
            Next

            Return Ndt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row whose d.InfoID converts to id. It returns Nothing for a null table, a
    ''' table without that column, or no match.
    ''' </summary>
    Private Function GetRow(ByVal gt As DataTable, ByVal id As Integer) As DataRow
        Try
            If Not gt Is Nothing Then
                If gt.Columns.Contains("d.InfoID") Then
                    For Each dr As DataRow In gt.Rows
                        If vNes(dr("d.InfoID")) = id Then
                            Return dr
                        End If
                    Next
                End If
            End If
            Return Nothing
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Sub setGridStyle(Optional ByVal canSelect As Integer = -1, Optional ByVal k As Integer = -1)
        Try
            Me.dgHead.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The loop starts at 1, so column 0, the check box, stays editable. Column k is hidden
            ' only when canSelect is 0 and shown only when it is 1; any other value leaves it as
            ' it is.
            For i = 1 To Me.dgHead.Columns.Count - 1
                Me.dgHead.Columns(i).ReadOnly = True
            Next
            If canSelect = 0 And k <> -1 Then '隐藏复选框所在列
                Me.dgHead.Columns(k).Visible = False
            ElseIf canSelect = 1 And k <> -1 Then '显示复选框所在列
                Me.dgHead.Columns(k).Visible = True
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub setSort(ByVal sorts As Integer, ByVal col As Integer)
        Try
            ' Only 1 (ascending) and 0 (descending) sort; any other value just refreshes the grid.
            If sorts = 1 Then
                Me.dgHead.Sort(Me.dgHead.Columns(col), System.ComponentModel.ListSortDirection.Ascending)
            ElseIf sorts = 0 Then
                Me.dgHead.Sort(Me.dgHead.Columns(col), System.ComponentModel.ListSortDirection.Descending)
            End If
            Me.dgHead.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub setColWidth(ByVal V As String, ByVal col As Integer)
        On Error Resume Next
        ' Val reads the leading number, so "120px" gives 120. Text that is not a number gives 0,
        ' which is below the column's minimum width; that error is swallowed and the width stays
        ' unchanged.
        Me.dgHead.Columns(col).Width = Val(V)
    End Sub

    Private Sub tsExit_Click(sender As Object, e As EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub

    Private Sub tsSave_Click(sender As Object, e As EventArgs) Handles tsSave.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim i As Integer = 1, fName As String = ""
            ' Display settings for BillID's columns, read in DisPlayIndex order, decide which
            ' columns are exported and where they go.
            Dim SqlStr As String = "Select * from  " & CurSysDBHead & "DisPlay where  NoteID='" & Replace(BillID, "'", "''") & "' order by DisPlayIndex"
            Dim IsDP As Double = 0
            If Me.dgHead.DataSource Is Nothing Then
                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ds As Data.DataTable
                ' dataT, when set, is exported in preference to what the grid is bound to.
                If dataT Is Nothing Then
                    ds = CType(Me.dgHead.DataSource, DataTable)
                Else
                    ds = dataT
                End If

                ' Work on a copy so that removing and reordering columns leaves the grid's own
                ' table untouched.
                Dim dt1 As Data.DataTable = ds.Copy()
                Dim ss As Double = 0
                If dt1.Rows.Count > 0 Then
                    ' The settings land in the form-level dt rather than a local variable.
                    dt = SelectRecord(SqlStr, ConnType.DATA, True).Tables(0)
                    For k As Integer = 0 To dt.Rows.Count - 1
                        fName = Nes(dt.Rows(k)("ColumnName"))
                        ss = vNes(dt.Rows(k)("DisPlayIndex"))
                        IsDP = vNes(dt.Rows(k)("IsDisPlay"))
                        ' i starts at 1 and grows by one for each hidden column, so a visible
                        ' column goes to DisPlayIndex minus that count. For indexes 1 to 4 with
                        ' index 2 hidden, 1 goes to 0, 3 to 1 and 4 to 2, which requires 1-based,
                        ' gap-free indexes. A ColumnName absent from the data makes Remove or
                        ' Columns fail, and the export is reported as failed.
                        If IsDP = 0 Then
                            dt1.Columns.Remove(fName)
                            i += 1
                        Else
                            dt1.Columns(fName).SetOrdinal(ss - i)
                        End If
                    Next

                    Dim ef As New DataSet_Excel(dt1, Panel1.Tag)
                    ef.Save()
                Else
                    MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
            MsgShow(ex, "56002", "引出Excel失败。")
        End Try
    End Sub

    Private Sub tsCancel_Click(sender As Object, e As EventArgs) Handles tsCancel.Click
        Try
            ' Managers pass directly; other users need cCancelBill rights, otherwise MsgInfo is
            ' shown and nothing changes.
            If Not Managers() Then
                If Not cCancelBill() Then
                    MsgInfo()
                    Exit Sub
                End If
            End If

            If CheckIsSelect() = False Then Exit Sub
            If System.Windows.Forms.MessageBox.Show("确定要作废所选单据？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim i As Integer
            ' Each checked row is voided by its InfoID from column 1 and logged one at a time. A
            ' failed update throws, so rows handled earlier stay voided in both database and grid
            ' while the catch logs one failure.
            For i = 0 To Me.dgHead.Rows.Count - 1
                If Me.dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                    If ExecuteQuerys("update " & CurSysDBHead & "BillManager set BillState=2 where InfoID=" & CType(Me.dgHead.Rows(i).Cells(1).Value, Integer) & " and FNoteID='" & Replace(BillID, "'", "''") & "'") = False Then
                        Throw New Exception
                    End If
                    Me.dgHead.Rows(i).Cells(5).Value = BillCancel
                    Save_Logs(LogMsgType.CancelNote, eStatusType.Success)
                End If
            Next

            ' Resync the Cancel/Recover buttons with the new state of the selected row.
            showHide()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56003", "票据作废出错。")
            Save_Logs(LogMsgType.CancelNote, eStatusType.Failure)
        End Try

    End Sub

    Private Function CheckIsSelect() As Boolean
        ' An empty grid returns False silently; only a non-empty grid with nothing checked shows
        ' the message.
        If Me.dgHead.Rows.Count <= 0 Then Return False
        CheckIsSelect = False
        Dim i As Integer
        For i = 0 To Me.dgHead.Rows.Count - 1
            If Me.dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                CheckIsSelect = True
                Exit For
            End If
        Next
        If CheckIsSelect = False Then
            MessageBox.Show("请选择至少一个要操作的单据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Function

    Private Sub dgHead_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgHead.CellDoubleClick
        ' Double-click passes False to CallFrmEdit, while the Update button passes True.
        CallFrmEdit(False)
    End Sub

    Private Sub dgHead_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgHead.CellClick
        Try
            Dim i As Integer
            For i = 0 To Me.dgHead.Rows.Count - 1
                If Me.dgHead.Rows(i).Selected Then
                    ' Same button logic as showHide, and it also stores the selected row index in
                    ' bSelect, again the last selected row in grid order.
                    If Me.dgHead.Rows(i).Cells(5).Value = BillCancel Then '已作废
                        Me.tsCancel.Visible = False
                        Me.tsRecover.Visible = True
                        Me.tsUpdate.Enabled = False
                    Else
                        Me.tsCancel.Visible = True
                        Me.tsRecover.Visible = False
                        Me.tsUpdate.Enabled = True
                    End If
                    bSelect = i
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsRecover_Click(sender As Object, e As EventArgs) Handles tsRecover.Click
        Try
            ' Same permission gate as voiding: managers, or users with cCancelBill rights.
            If Not Managers() Then
                If Not cCancelBill() Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            If CheckIsSelect() = False Then Exit Sub
            If System.Windows.Forms.MessageBox.Show("确定要取消作废所选单据？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim i As Integer
            For i = 0 To Me.dgHead.Rows.Count - 1
                If Me.dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                    ' Restored documents always become 已打印, whatever state they had before
                    ' voiding. A failed update stops the loop before the grid changes.
                    If ExecuteQuerys("update " & CurSysDBHead & "BillManager set BillState=1 where InfoID=" & CType(Me.dgHead.Rows(i).Cells(1).Value, Integer) & " and FNoteID='" & Replace(BillID, "'", "''") & "'") = False Then
                        Throw New Exception
                    End If
                    Me.dgHead.Rows(i).Cells(5).Value = BillPrint
                    Save_Logs(LogMsgType.cCancelNote, eStatusType.Success)
                End If
            Next
            ' Recover hides itself and Cancel reappears once the selected row reads BillPrint.
            showHide()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56004", "取消作废出错。")
            Save_Logs(LogMsgType.cCancelNote, eStatusType.Failure)
        End Try

    End Sub

    Private Sub dgHead_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgHead.RowPrePaint
        ' Focus is left out of the painted parts, so no focus rectangle is drawn on the current
        ' cell.
        e.PaintParts = DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.SelectionBackground
        ' Each row's pre-paint recolours every row in the grid, so the cost grows with the row
        ' count for every row painted.
        RowsColor()
    End Sub

    Private Sub RowsColor()
        Try
            Dim i As Integer
            ' Voided rows are gold and all others white. A Nothing in column 5 throws and stops
            ' the loop, leaving the rest of the rows in their old colours.
            For i = 0 To Me.dgHead.Rows.Count - 1
                '设置行颜色
                If Me.dgHead.Rows(i).Cells(5).Value.ToString.Trim = BillCancel Then
                    Me.dgHead.Rows(i).DefaultCellStyle.BackColor = Color.Gold
                Else
                    Me.dgHead.Rows(i).DefaultCellStyle.BackColor = Color.White
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsChooseAll_Click(sender As Object, e As EventArgs) Handles tsChooseAll.Click '全选
        dgHeadSelectAll(True)
    End Sub

    Private Sub tsInverse_Click(sender As Object, e As EventArgs) Handles tsInverse.Click '反选
        Try
            ' EndEdit commits a pending check box edit first, so EditedFormattedValue reflects the
            ' click the user just made.
            dgHead.EndEdit()
            For i As Integer = 0 To Me.dgHead.Rows.Count - 1
                ' Anything not showing "True", empty cells included, becomes True.
                Me.dgHead.Rows(i).Cells(0).Value = Not (Me.dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True")
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In this file it is only called with True, from the Select All button.
    ''' </summary>
    Private Sub dgHeadSelectAll(ByVal bool As Boolean)
        Try
            dgHead.EndEdit()
            If Me.dgHead.Rows.Count <= 0 Then Exit Sub
            Dim i As Integer
            Dim b As Boolean = bool
            For i = 0 To Me.dgHead.Rows.Count - 1
                Me.dgHead.Rows(i).Cells(0).Value = b
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsChoose_Click(sender As Object, e As EventArgs) Handles tsChoose.Click
        On Error Resume Next
        ' Opens the bill chooser modally with this form as owner; any error is ignored.
        Dim tt As New FrmChooseBill(Me)
        tt.ShowDialog(Me)
    End Sub

    Private Sub dgHead_RowStateChanged(sender As Object, e As DataGridViewRowStateChangedEventArgs) Handles dgHead.RowStateChanged
        On Error Resume Next
        Dim i As Integer
        ' Every row is rechecked on any row's state change: a check box that displays False is
        ' given an explicit False value, so later tests read a real Boolean.
        For i = 0 To Me.dgHead.Rows.Count - 1
            If Me.dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "False" Then
                Me.dgHead.Rows(i).Cells(0).Value = False
            End If

        Next
    End Sub

    Private Sub tsFilter_Click(sender As Object, e As EventArgs) Handles tsFilter.Click '筛选
        On Error Resume Next
        ' Filters on BillID when it is set, otherwise on NoteID, the same choice ProcedureData
        ' makes; the dialog is kept in _frmFilter.
        If BillID <> "" Then
            _frmFilter = New FrmFilter(Me, BillID, True, BillName)
        Else
            _frmFilter = New FrmFilter(Me, NoteID, True, BillName)
        End If

        _frmFilter.ShowDialog()
    End Sub

    Private Sub tsUpdate_Click(sender As Object, e As EventArgs) Handles tsUpdate.Click
        CallFrmEdit(True)
    End Sub

    Private Sub tsProperty_Click(sender As Object, e As EventArgs) Handles tsProperty.Click
        Try
            Dim frm As New FrmFieldProperty(Me)
            frm.BillID = BillID
            frm.ShowDialog()
            ' ShowDialog does not dispose the form, so it is released here once it closes.
            frm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56005", "字段属性出错。")
        End Try
    End Sub

    Private Sub PreViewDoc_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Preview and real printing share CreatePrintPage and differ only in this flag: True here,
        ' False in Printdocument_PrintPage.
        CreatePrintPage(ev, True)
    End Sub

    Private Sub Printdocument_PrintPage(sender As Object, ev As PrintPageEventArgs)
        CreatePrintPage(ev, False)
    End Sub


End Class
