' A cash report window that builds a per-account balance table from account and journal records,
' using the filters held by a separate chooser form. loadInfo reads the chooser's controls and
' fields, then totals each selected account's journal entries and binds the result to dgvInfo.
' Preview, print and Excel export all read what loadInfo bound to the grid. Closing the window by
' the user only hides it, so the same instance and its chooser are reused and loadInfo runs again
' on refresh or after the chooser returns OK.
Imports CommonClass.ModCommon
Public Class FrmCNAcctCashReport
    ''' <summary>
    ''' Chooser form whose controls and fields loadInfo reads directly on every load. It is assigned
    ''' in the constructor before Load can run.
    ''' </summary>
    Friend mflt As FrmCNAcctCashReportChoose

    Public Sub New(ByRef _mflt As FrmCNAcctCashReportChoose)

        ' 设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        mflt = _mflt
        Me.Icon = GetIcon()
    End Sub

    ''' <summary>
    ''' First part of the filter string. Only the preview title uses it, matching "Month", "Month1"
    ''' or "Define".
    ''' </summary>
    Private _reportType As String = ""
    Private MyDataGridViewPrinter As DataGridViewPrinter
    Private MyPrintDocument As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' VB Collection of account IDs, indexed from 1. IsAcctIDContains scans it to decide which
    ''' accounts appear in the report.
    ''' </summary>
    Public Property mFAcctCollect() As New Collection
    ''' <summary>
    ''' Filter string split on ";". Parts 0, 1 and 2 are the report type, the start date and the end
    ''' date used in row filters.
    ''' </summary>
    Public Property mReportShow() As String = ""
    Public Property mCurrencyType() As Integer = -1
    Public Property mShowDetail() As Boolean = False


    ''' <summary>
    ''' Switches the main window's menu back to the main UI whenever this form gains focus, if the
    ''' main window exists.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then
            Exit Sub
        End If
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        loadInfo()
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The PrintPage handler is attached here, so it is hooked once for this form instance. Hiding
    ''' the form instead of closing it keeps the handler from being attached again.
    ''' </summary>
    Private Sub FrmCNAcctCashReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call loadInfo()
            AddHandler MyPrintDocument.PrintPage, AddressOf Printdocument_PrintPage
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    Public Sub loadInfo()
        Try
            mShowDetail = mflt.cbShowDetail.Checked
            mReportShow = mflt.mAllFilter
            ' If no currency option is checked, mCurrencyType keeps its previous value.
            If mflt.rbBen.Checked = True Then
                mCurrencyType = 1
            ElseIf mflt.rbShoworg.Checked = True Then
                mCurrencyType = 0
            ElseIf mflt.rbAll.Checked = True Then
                mCurrencyType = 2
            End If
            mFAcctCollect = mflt.mCollect
            ' wCondition selects entries from the start date to the end date, inclusive.
            ' pCondition selects entries strictly before the start date, which feed the opening
            ' balance.
            Dim wCondition As String = " "
            Dim pCondition As String = ""
            Dim tempSplit() As String = mReportShow.Split(CChar(";"))
            ' Split always returns at least one element, so this test passes. A filter with fewer
            ' than three parts throws on index 1 or 2, and the whole load falls to the Catch with
            ' the grid left unchanged.
            If tempSplit IsNot Nothing AndAlso tempSplit.Length > 0 Then
                _reportType = Nes(tempSplit(0))
                wCondition += "  AddDate>='" & Nes(tempSplit(1)) & "' And AddDate<='" & Nes(tempSplit(2)) & "'"
                pCondition = " AddDate<'" & Nes(tempSplit(1)) & "'"
            End If
            Dim FAcct As String = ""
            Dim AcctName As String = ""
            Dim AcctType As String = ""
            Dim CurrencyName As String = ""
            Dim FExchange As Double = 0
            Dim FDayBalance As Double = 0#
            Dim FOrgBalance As Double = 0
            Dim FDayDbAccumulate As Double = 0#
            Dim FDayCbAccumulate As Double = 0
            Dim FDayDbAccumulateAllTotal As Double = 0#
            Dim FDayCbAccumulateAllTotal As Double = 0#
            Dim FDayBalanceAllTotal As Double = 0#
            Dim rowAcct As DataRow = Nothing
            Dim tempAcctID As Integer = -1
            Dim tempAcctType As Integer = -1
            Dim tempAcctName As String = ""
            Dim sqlD As String = ""
            Dim dtTemp As DataTable = Nothing
            Dim dtTempEntity As DataTable = Nothing
            Dim dtTempForDeatil As DataTable = Nothing
            Dim dt As New DataTable
            dt.Columns.Add("账户")
            dt.Columns.Add("摘要")
            dt.Columns.Add("上月余额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("借方金额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("贷方金额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("本月余额(本币)", Type.GetType("System.Decimal"))
            ' Only enabled accounts are read, each joined to its currency row. FExchange comes
            ' from that currency row and converts every amount below into base currency.
            sqlD = "Select * from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where FEnable=1 "
            dtTemp = SelectRecord(sqlD).Tables(0)
            If dtTemp IsNot Nothing Then
                For i As Integer = 0 To dtTemp.Rows.Count - 1
                    ' Per-account accumulators are reset here, so each account's figures start
                    ' from zero.
                    FDayBalance = 0#
                    FDayDbAccumulate = 0#
                    FDayCbAccumulate = 0#
                    tempAcctID = CInt(vNes(dtTemp.Rows(i)("a.FID")))
                    ' Accounts not in the chooser's collection are skipped entirely. An empty
                    ' collection yields only the grand total row, with zeros.
                    If Not IsAcctIDContains(tempAcctID) Then
                        Continue For
                    End If
                    tempAcctName = Nes(dtTemp.Rows(i)("FAcctName"))
                    tempAcctType = CInt(vNes(dtTemp.Rows(i)("FAcctType")))
                    FExchange = vNes(dtTemp.Rows(i)("FExchange"))
                    ' The opening balance is the stored balance plus stored accumulated debits
                    ' minus credits, adjusted by all journal entries before the start date. For
                    ' example, balance 100 with stored debit 10 and credit 5, plus earlier debit
                    ' 50 and credit 20, gives 100 + 60 - 25 = 135.
                    FDayBalance += vNes(dtTemp.Rows(i)("FDayBalance"))
                    FDayDbAccumulate += vNes(dtTemp.Rows(i)("FDayDbAccumulate"))
                    FDayCbAccumulate += vNes(dtTemp.Rows(i)("FDayCbAccumulate"))
                    ' Loads every non-outstanding journal entry of the account, ordered by
                    ' AddDate. The earlier-period and in-range sums below are both filtered from
                    ' this one table in memory.
                    sqlD = "Select * from S_CNJournal where FAcctID=" & tempAcctID & " And FOutStandEntry=0 Order by AddDate"
                    dtTempEntity = SelectRecord(sqlD).Tables(0)
                    dtTempForDeatil = getDrReturnDt(dtTempEntity.Select(pCondition), dtTempEntity)
                    ' The "true" filter in Compute takes every row of the filtered table, so these
                    ' add up all entries before the start date.
                    FDayDbAccumulate += vNes(dtTempForDeatil.Compute("SUM(DebitMoney)", "true"))
                    FDayCbAccumulate += vNes(dtTempForDeatil.Compute("SUM(CreditMoney)", "true"))
                    FDayBalance += FDayDbAccumulate - FDayCbAccumulate
                    ' In detail mode, an opening row shows the converted opening balance in the
                    ' current-balance column, ahead of the entry rows.
                    If mShowDetail Then
                        rowAcct = dt.NewRow
                        rowAcct("账户") = tempAcctName
                        rowAcct("摘要") = "期初"
                        rowAcct("本月余额(本币)") = Format(FDayBalance * FExchange, idsCurFmt)
                        dt.Rows.Add(rowAcct)
                    End If
                    If dtTempEntity IsNot Nothing Then
                        ' Detail rows list every non-outstanding entry of the account, not only
                        ' those in the date range. Amounts are shown as absolute values times the
                        ' rate. Rows are built in every mode but added only in detail mode.
                        For j As Integer = 0 To dtTempEntity.Rows.Count - 1
                            rowAcct = dt.NewRow
                            rowAcct("账户") = tempAcctName
                            rowAcct("摘要") = Nes(dtTempEntity.Rows(j)("AddDate"))
                            rowAcct("借方金额(本币)") = Format(Math.Abs(vNes(dtTempEntity.Rows(j)("DebitMoney")) * FExchange), idsCurFmt)
                            rowAcct("贷方金额(本币)") = Format(Math.Abs(vNes(dtTempEntity.Rows(j)("CreditMoney")) * FExchange), idsCurFmt)
                            If mShowDetail Then
                                dt.Rows.Add(rowAcct)
                            End If
                        Next
                    End If
                    ' In-range debit and credit sums for the subtotal come from the same journal
                    ' table, this time filtered by wCondition.
                    dtTempForDeatil = getDrReturnDt(dtTempEntity.Select(wCondition), dtTempEntity)
                    Dim DbSumTempOfMonth As Double = CDbl(vNes(dtTempForDeatil.Compute("SUM(DebitMoney)", "true")))  '指定当月的发生金额
                    Dim CbSumTempOfMonth As Double = CDbl(vNes(dtTempForDeatil.Compute("SUM(CreditMoney)", "true")))
                    ' Grand totals accumulate already-converted base-currency amounts, so accounts
                    ' in different currencies can be added together.
                    FDayBalanceAllTotal += FDayBalance * FExchange
                    FDayDbAccumulateAllTotal += DbSumTempOfMonth * FExchange
                    FDayCbAccumulateAllTotal += CbSumTempOfMonth * FExchange
                    '写入小计
                    rowAcct = dt.NewRow
                    rowAcct("账户") = tempAcctName
                    rowAcct("摘要") = "小计"
                    rowAcct("上月余额(本币)") = Format(FDayBalance * FExchange, idsCurFmt)
                    rowAcct("借方金额(本币)") = Format(DbSumTempOfMonth * FExchange, idsCurFmt)
                    rowAcct("贷方金额(本币)") = Format(CbSumTempOfMonth * FExchange, idsCurFmt)
                    ' Closing balance is (opening + in-range debit - in-range credit) times the
                    ' rate. For example, (135 + 40 - 15) × 2 = 320.
                    rowAcct("本月余额(本币)") = Format((FDayBalance + DbSumTempOfMonth - CbSumTempOfMonth) * FExchange, idsCurFmt)
                    dt.Rows.Add(rowAcct)
                Next
            End If

            '写入总计
            rowAcct = dt.NewRow
            ' The grand total row has no summary text. Its closing balance equals the sum of the
            ' account closing balances, because every term was converted before summing.
            rowAcct("账户") = "总计"
            rowAcct("上月余额(本币)") = Format(FDayBalanceAllTotal, idsCurFmt)
            rowAcct("借方金额(本币)") = Format(FDayDbAccumulateAllTotal, idsCurFmt)
            rowAcct("贷方金额(本币)") = Format(FDayCbAccumulateAllTotal, idsCurFmt)
            rowAcct("本月余额(本币)") = Format(FDayBalanceAllTotal + FDayDbAccumulateAllTotal - FDayCbAccumulateAllTotal, idsCurFmt)
            dt.Rows.Add(rowAcct)
            ' Binding replaces the previous table. Widths, sorting and money formats must be
            ' reapplied afterwards because the columns are regenerated.
            dgvInfo.DataSource = dt

            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).Width = 120
            Next
            DataGridViewNoSort()
            FormatMoneyColumn(dt)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    ''' <summary>
    ''' Every Decimal column of the bound table is displayed with two decimals and right-aligned.
    ''' Any error here is ignored, so formatting simply stays at the defaults.
    ''' </summary>
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        Try
            For i As Integer = 0 To _dt.Columns.Count - 1
                If _dt.Columns(i).DataType.Equals(Type.GetType("System.Decimal")) Then
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only a user close is turned into a hide. Other close reasons, such as application exit,
    ''' proceed normally.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Set when the form becomes hidden. The next location change re-maximizes the window once,
    ''' then clears the flag.
    ''' </summary>
    Private blnChangeState As Boolean = False

    Private Sub FrmCNJournal_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        If Not blnChangeState Then Exit Sub
        WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then blnChangeState = True
    End Sub
    ''' <summary>
    ''' The report reloads only when the chooser returns OK. Cancelling keeps the current grid.
    ''' </summary>
    Private Sub tsChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChoose.Click
        Try
            If mflt Is Nothing Then Exit Sub
            If mflt.ShowDialog = Windows.Forms.DialogResult.OK Then
                loadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    '判断当前账户ID是否在账户集合当中，存在返回true,否则返回false
    Private Function IsAcctIDContains(ByVal _AcctID As Integer) As Boolean
        ' Linear scan of the 1-based Collection. Each item is compared with the ID as an Object,
        ' and any failure, such as a non-numeric item, is logged and treated as not found.
        Try
            For i As Integer = 1 To mFAcctCollect.Count
                If _AcctID = mFAcctCollect(i) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Set on each call to SetupThePrinting. When it is true, the print dialog is skipped.
    ''' </summary>
    Private IsPrintView As Boolean = False
    ''' <summary>
    ''' Must succeed before MyPrintDocument.Print, because PrintPage draws through the
    ''' MyDataGridViewPrinter created here. Returns False if the dialog is cancelled or setup
    ''' throws. Without the dialog, the new dialog's default printer settings are used.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try

            IsPrintView = _IsPrintView
            Dim MyPrintDialog As PrintDialog = New PrintDialog()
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
            Try
                Dim pgset As New Drawing.Printing.PageSettings
                ' PaperSize takes hundredths of an inch, so 827 × 1169 is A4 portrait. If building
                ' these settings fails, the Catch falls back to the printer's own default page
                ' settings, with the same 40-unit margins.
                Dim paper As New Drawing.Printing.PaperSize("A4", 827, 1169)
                pgset.PaperSize = paper
                pgset.Landscape = False
                With MyPrintDocument
                    .DocumentName = "资金报表"
                    .PrinterSettings = MyPrintDialog.PrinterSettings
                    .DefaultPageSettings = pgset
                    .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
                End With
            Catch ex As Exception
                With MyPrintDocument
                    .DocumentName = "资金报表"
                    .PrinterSettings = MyPrintDialog.PrinterSettings
                    .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                    .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
                End With
            End Try

            MyDataGridViewPrinter = New DataGridViewPrinter(dgvInfo, MyPrintDocument, True, True, "资金报表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Called once per page while MyPrintDocument prints. The printer's return value decides
    ''' whether another page follows. Errors are logged and shown, and paging stops because
    ''' HasMorePages then keeps its default.
    ''' </summary>
    Private Sub Printdocument_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim more As Boolean = MyDataGridViewPrinter.DrawDataGridView(ev.Graphics)
            If more = True Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub


    ''' <summary>
    ''' Preview uses the separate DGVprint component rather than MyPrintDocument. The title month
    ''' comes from the current date for "Month", the previous month for "Month1" (January gives
    ''' December of the prior year), or the chooser's month picker for "Define". Any other type
    ''' leaves the month prefix empty.
    ''' </summary>
    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If Not CheckPrinter() Then Exit Sub
            Dim printD As New VBprinter.DGVprint
            Dim pTitleHead As String = ""
            If _reportType = "Month" Then
                pTitleHead = Date.Now.Year.ToString & "年" & Date.Now.Month.ToString & "月"
            ElseIf _reportType = "Month1" Then
                pTitleHead = Date.Now.AddMonths(-1).Year.ToString & "年" & Date.Now.AddMonths(-1).Month.ToString & "月"
            ElseIf _reportType = "Define" Then
                Dim tempDateTime As Date = Convert.ToDateTime(mflt.dptMonth.Value.ToString("yyyy-MM-dd"))
                pTitleHead = tempDateTime.Year.ToString & "年" & tempDateTime.Month.ToString & "月"
            End If
            printD.MainTitle = pTitleHead & "资金报表"
            printD.AutoFormat = True
            printD.ZoomToPaperWidth = True
            printD.AutoResizeRowHeight = True
            printD.IsDGVCellValignmentCenter = True
            printD.PrintBackColor = False
            ' The bound table is copied into an all-string table, so money cells print as
            ' two-decimal text and empty Decimal cells print blank.
            Dim TempDT As DataTable = CType(Me.dgvInfo.DataSource, DataTable)
            Dim NewDT As New DataTable
            NewDT.Columns.Add("账户", GetType(String))
            NewDT.Columns.Add("摘要", GetType(String))
            NewDT.Columns.Add("上月余额(本币)", GetType(String))
            NewDT.Columns.Add("借方金额(本币)", GetType(String))
            NewDT.Columns.Add("贷方金额(本币)", GetType(String))
            NewDT.Columns.Add("本月余额(本币)", GetType(String))

            For Each row As DataRow In TempDT.Rows
                '@1:期初表示的是添加本月期初余额
                NewDT.Rows.Add(New Object() {row("账户").ToString, row("摘要").ToString, MoneyText(row("上月余额(本币)")), MoneyText(row("借方金额(本币)")), MoneyText(row("贷方金额(本币)")), MoneyText(row("本月余额(本币)"))})

            Next
            printD.Print(NewDT)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' DBNull becomes an empty string. Any other value is converted to Decimal and shown with group
    ''' separators and two decimals in the current culture.
    ''' </summary>
    Private Function MoneyText(ByVal value As Object) As String
        If IsDBNull(value) Then Return ""
        Return Convert.ToDecimal(value).ToString("N2")
    End Function

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
        ' Managers skip the print permission check. Any error in these steps is logged and shown.
        If Managers() = False Then
            If cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
        End If
        ' Printing stops here if CheckPrinter fails, before any dialog appears. Print runs only
        ' after setup succeeds, which guarantees MyDataGridViewPrinter exists when PrintPage
        ' fires.
        If CheckPrinter() = False Then Exit Sub
        If SetupThePrinting(False) Then
            MyPrintDocument.Print()
        End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    ''' <summary>
    ''' Sorting is disabled on every column, because a sort would move the opening, subtotal and
    ''' total rows away from the account rows they summarise. Errors are ignored.
    ''' </summary>
    Private Sub DataGridViewNoSort()
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Exports the table bound to the grid, with its Decimal columns, not the string copy used for
    ''' preview. The cursor is restored on both paths, and export errors are only logged, never
    ''' shown.
    ''' </summary>
    Private Sub tsExeclOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExeclOut.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If dgvInfo.DataSource IsNot Nothing Then
                Dim dt As DataTable = CType(dgvInfo.DataSource, DataTable)
                Dim _Set As New DataSet_Excel(dt, "")
                _Set.Save("资金报表")
            Else
                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
