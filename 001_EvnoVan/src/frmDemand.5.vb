' Handles printing and column layout for the bill grid dgHead. Column order, visibility and width
' are stored in S_DisPlay under the current BillID. They are rewritten whenever a column is moved
' once _IsLoadOff is set. List preview and list print both go through SetupThePrinting, which
' builds a DataGridViewPrinter over dgHead; PrintReport_PrintPage then draws one page per call.
' Single-bill preview and print take the bill ID from column 1 of the selected or checked rows and
' pass it to FrmPreView or setPrint. Bills that print and are not cancelled are marked with
' BillState=1, and errors go to WriteErrorLogs.
Imports CommonClass.ModCommon
Imports System.Drawing.Printing

Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form

#Region "================ 属性和变量 ================"
    ''' <summary>
    ''' Signature for a handler that receives a menu name as a string.
    ''' </summary>
    Public Delegate Sub MainMenuClickEventHandler(ByVal MenuName As String)
#End Region

#Region "================ 方法 ================"
    ''' <summary>
    ''' 关闭窗体后取消筛选窗体所有对象，以便下次重新加载
    ''' </summary>
    Private Sub frmDemand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not _frmFilter Is Nothing Then
            _frmFilter = Nothing
        End If
    End Sub


    '保存列的位置，顺序等信息
    Private Sub SaveColumLoc()
        Try
            Dim strSql As String
            ' Deleting first leaves exactly one set of rows for this BillID after the inserts.
            ' Single quotes are doubled so names and IDs stay valid inside SQL literals.
            strSql = "Delete from S_DisPlay where NoteID='" & Replace(BillID, "'", "''") & "'"
            Dim sqls As New Collection
            sqls.Add(strSql)
            ' Starts at 1, so column 0 is never saved; tsPrint_Click reads that column's value to
            ' find the rows to print. With 6 columns, rows are written for columns 1 to 5.
            For i As Integer = 1 To dgHead.Columns.Count - 1
                ' Width is stored as quoted text, and Visible goes through sNes before it is
                ' placed in the SQL.
                sqls.Add("Insert into S_DisPlay(NoteID,ColumnName,DisPlayIndex,IsDisPlay,ColumnWidth) " & _
                "values ('" & Replace(BillID, "'", "''") & "','" & Replace(dgHead.Columns(i).Name, "'", "''") & "'," & dgHead.Columns(i).DisplayIndex & "," & _
                    sNes(dgHead.Columns(i).Visible) & ",'" & dgHead.Columns(i).Width & "')")
            Next
            ' The delete and all inserts are passed together as one collection. Only a result
            ' below zero counts as failure and shows the message.
            If ExecuteNonQuerys(sqls, oOlecon) > -1 Then
            Else
                MessageBox.Show("保存列失败。", "信息提示", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            ' Exceptions are only logged here; the user sees nothing.
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens PrintSet modally with an empty argument. The cursor is reset on both the normal and
    ''' the exception path.
    ''' </summary>
    Private Sub tsPrintSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrintSet.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim frmPrintSet As New PrintSet("")
            frmPrintSet.ShowDialog(Me)
            frmPrintSet.Dispose()
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub dgHead_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgHead.ColumnDisplayIndexChanged
        ' Saves only while the flag is set, so display-index changes made while it is false never
        ' reach S_DisPlay. Each column drag causes a full delete and reinsert.
        If _IsLoadOff Then
            SaveColumLoc()
        End If
    End Sub

    Private Sub tsListPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsListPreView.Click
        Try
            Dim PrintCaption As String = ""
            If CheckPrinter() = False Then Exit Sub
            ' Passing True skips the printer dialog, so the preview uses the default settings of a
            ' new PrintDialog.
            If SetupThePrinting(True) Then
                PrintCaption = "单据查询 - " & BillName
                PrintPreviewDialog1.Text = "打印预览 - " + PrintCaption
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = Me.MyPrintDocument
                PrintPreviewDialog1.WindowState = FormWindowState.Maximized
                ' Finds the preview's ToolStrip and relabels its items by position. Items 2, 8 and
                ' 10 are left unchanged. The print button shows only for managers or when
                ' cCanPrint is true, the same rule tsListPrint_Click enforces.
                For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf PrintPreviewDialog1.Controls.Item(i) Is ToolStrip Then
                        Dim tsa As ToolStrip = DirectCast(PrintPreviewDialog1.Controls.Item(i), ToolStrip)
                        tsa.Items(0).ToolTipText = "打印"
                        tsa.Items(0).Visible = Managers() OrElse cCanPrint()

                        tsa.Items(1).ToolTipText = "缩放"
                        Dim mbtn As ToolStripSplitButton
                        mbtn = DirectCast(tsa.Items(1), ToolStripSplitButton)
                        mbtn.DropDown.Items(0).Text = "自动"

                        tsa.Items(3).ToolTipText = "一页"
                        tsa.Items(4).ToolTipText = "双页"
                        tsa.Items(5).ToolTipText = "三页"
                        tsa.Items(6).ToolTipText = "四页"
                        tsa.Items(7).ToolTipText = "六页"

                        tsa.Items(9).ToolTipText = "关闭"
                        tsa.Items(9).Text = "关闭(C)"

                        tsa.Items(11).Text = "页码(P)"
                    End If

                Next
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the user cancels the print dialog or when an exception is caught.
    ''' Otherwise MyPrintDocument and MyDataGridViewPrinter are ready for use.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try

            Dim MyPrintDialog As PrintDialog
            Dim PrintCaption As String = ""
            PrintCaption = "单据查询 - " & BillName
            IsPrintView = _IsPrintView
            MyPrintDialog = New PrintDialog()
            ' In preview mode no dialog is shown, so the PrinterSettings copied below are the
            ' dialog's defaults.
            If IsPrintView = False Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog() <> DialogResult.OK Then
                        Return False
                    End If
                End With
            End If


            With MyPrintDocument
                .DocumentName = PrintCaption
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' Margins are in hundredths of an inch, so this is 0.4 inch on each side.
                .DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)
            End With
            ' A new printer object is built on every call, so pagination starts again from the
            ' first grid row for each preview or print.
            MyDataGridViewPrinter = New DataGridViewPrinter(dgHead, MyPrintDocument, True, True, PrintCaption, New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            MyDataGridViewPrinter.DefineString = CStr(Panel1.Tag)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' HasMorePages follows the return of DrawDataGridView, so the document keeps asking for pages
    ''' until the printer reports none left. After an exception, HasMorePages keeps its default
    ''' False, which ends the job.
    ''' </summary>
    Private Sub PrintReport_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim more As Boolean
            more = MyDataGridViewPrinter.DrawDataGridView(ev.Graphics)
            If more = True Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsListPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsListPrint.Click
        ' Any error here is logged and shown to the user.
        Try

        ' Printing is allowed for managers, or for others when cCanPrint is true. Anyone else gets
        ' MsgInfo and nothing prints.
        If Managers() = False Then
            If cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
        End If

        If CheckPrinter() = False Then Exit Sub

        ' Passing False shows the printer dialog. Print runs only when the user confirms with OK.
        If SetupThePrinting(False) Then
            MyPrintDocument.Print()
        End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub


    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If CheckPrinter() = False Then Exit Sub
            ' An empty grid exits before the cursor changes, so there is nothing to restore.
            If Me.dgHead.Rows.Count <= 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            ' Exit For below means only the first selected row is previewed.
            For i As Integer = 0 To dgHead.Rows.Count - 1
                If dgHead.Rows(i).Selected Then
                    pd = dgHead.Rows(i).Cells(1).Value
                    ' Column 5 compared with BillCancel decides _BCancel; column 1 holds the bill
                    ' ID kept in pd.
                    If dgHead.Rows(i).Cells(5).Value.ToString.Trim = BillCancel Then
                        _BCancel = True
                    Else
                        _BCancel = False
                    End If

                    Dim fp2 As New FrmPreView(pd, "", Nothing, Nothing)
                    With fp2
                        .PrintDoc = mPrintDoc
                        .PreViewDoc = mPreViewDoc
                        .ShowDialog(Me)
                        .Dispose()
                    End With
                    Exit For
                End If
            Next
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
            MsgShow(ex, "56010", "", "")
        End Try
    End Sub

    Private Sub tsPrint_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPrint2.ButtonClick
        ' Forwards the split button's main click to the same print routine.
        tsPrint_Click(sender, e)
    End Sub

    Private Sub tsPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsPrint.Click
        Try
            If Managers() = False Then
                If cCanPrint() = False Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            If CheckPrinter() = False Then Exit Sub
            ' CheckIsSelect must pass before any bill prints.
            If CheckIsSelect() = False Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim mRowPosition As Integer = -1
            Dim intIsPage As Integer = 0
            ' Each print run starts without the offset of an earlier run.
            _offSet = 0
            '获取还段
            Dim drINI As DataRow()
            ' Reads this bill type's row from the OffSet table of the print ini. If no row
            ' matches, printPage and printOffSet keep whatever values they already had.
            drINI = getdsIni(PrintFile).Tables("OffSet").Select("FNoteID='" & Replace(BillID, "'", "''") & "'")
            If drINI.Length > 0 Then
                printPage = vNes(drINI(0)("FPage"))
                ' FOffSet is scaled by 0.1 before MM_Pixel converts it with 96.
                printOffSet = MM_Pixel(vNes(drINI(0)("FOffSet")) * 0.1, 96)
            End If
            ' Each checked row after row 0 adds one to intIsPage, and every printPage-th one
            ' shifts _offSet by printOffSet. With printPage=3, checked rows 1, 2 and 3 move the
            ' offset to one printOffSet at row 3. Rows 4, 5 and 6 move it to two printOffSets. A
            ' checked row 0 resets it to 0.
            For i As Integer = 0 To Me.dgHead.Rows.Count - 1
                ' Ends as the index of the last selected row, which loadData uses to restore the
                ' position after refresh.
                If dgHead.Rows(i).Selected Then mRowPosition = i
                If dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                    If i >= 1 Then
                        intIsPage += 1
                        If intIsPage = printPage Then
                            _offSet += printOffSet
                            intIsPage = 0
                        End If
                    Else
                        _offSet = 0
                    End If
                    '记录ID号
                    pd = dgHead.Rows(i).Cells(1).Value
                    If dgHead.Rows(i).Cells(5).Value.ToString.Trim = BillCancel Then
                        _BCancel = True
                    Else
                        _BCancel = False
                    End If
                    ' BillState is set to 1 only when setPrint returns True and the bill is not
                    ' cancelled. pd is placed in the SQL unquoted.
                    If setPrint(mPrintDoc, "", pd) Then
                        If _BCancel = False Then
                            ExecuteQuerys("update S_BillManager set BillState=1 where InfoID=" & pd & " and FNoteID='" & Replace(BillID, "'", "''") & "'", ConnType.DATA, True)
                        End If
                    End If

                End If
            Next
            Cursor = Cursors.Default
            ' Refreshes the grid so the new bill states show, then reselects the remembered row.
            tsRefresh_Click(sender, e)
            loadData(mRowPosition)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
            MsgShow(ex, "56006", "", "")
        End Try
    End Sub

    Private Sub tsPreview2_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPreview2.ButtonClick
        ' Forwards the split button's main click to the single-bill preview.
        tsPreview_Click(sender, e)
    End Sub

#End Region

    Private Sub dgHead_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgHead.DataError
        ' Having a DataError handler at all stops the grid from showing its default error dialog.
        ' The empty Try means grid data errors are silently ignored.
        Try
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
