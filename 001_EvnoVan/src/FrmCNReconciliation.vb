' Builds and shows a two-sided bank reconciliation for one account and date range taken from the
' chooser form in mflt, and previews or prints it. loadInfo reads the chooser and queries the
' account balances, the unposted journal entries and the unposted bank statement lines. It lays
' them out in one DataTable bound to dgvInfo in a fixed order: balances, additions, paired detail
' rows, deductions and adjusted balances. UniteDataTable pairs the journal and statement rows side
' by side by position. SetupThePrinting builds a DataGridViewPrinter over dgvInfo, and the
' PrintPage handler attached at Load draws from it page by page.
Imports CommonClass.ModCommon
Imports System.Drawing.Printing
Public Class FrmCNReconciliation
    ''' <summary>
    ''' Chooser form that supplies the account (cbAcct), the date range and the currency text. While
    ''' it is Nothing, loadInfo and tsFilter_Click do nothing, and SetupThePrinting fails into its
    ''' Catch and returns False.
    ''' </summary>
    Friend mflt As FrmCNReconciliationChoose
    ''' <summary>
    ''' Replaced on every SetupThePrinting call and read by Printdocument_PrintPage, which is
    ''' attached to MyPrintDocument once, at Load.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    Private MyPrintDocument As New Printing.PrintDocument
    ''' <summary>
    ''' Account FID used by the last loadInfo call. It is -1 until the chooser has been read, and it
    ''' is concatenated straight into every query.
    ''' </summary>
    Private _mFID As Integer = -1
    ''' <summary>
    ''' 当前选中确定点击按钮的帐户
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal Value As Integer)
            _mFID = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the range last read from the chooser. Only its date part reaches the queries,
    ''' formatted yyyy-MM-dd, and the bound is inclusive.
    ''' </summary>
    Private _mBegDate As Date
    ''' <summary>
    ''' 当前选中确定点击按钮的帐户开始时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mBegDate() As Date
        Get
            Return _mBegDate
        End Get
        Set(ByVal Value As Date)
            _mBegDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Inclusive end of the range, formatted the same way as the start date.
    ''' </summary>
    Private _mEndDate As Date
    ''' <summary>
    ''' 当前选中确定点击按钮的帐户结束时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mEndDate() As Date
        Get
            Return _mEndDate
        End Get
        Set(ByVal Value As Date)
            _mEndDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Each time the form gains focus, the main window's menu is switched to the MainUI set. This
    ''' is skipped while _Main is not set.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    ''' <summary>
    ''' A close by the user becomes a Hide, so this instance and its chooser can be shown again.
    ''' Closes for any other CloseReason go through.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Set when the form is hidden. The next LocationChanged after it reappears maximizes the form
    ''' once and clears the flag.
    ''' </summary>
    Private blnChangeState As Boolean = False
    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        If Not blnChangeState Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then Exit Sub
        blnChangeState = True
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load fires once per instance, so hiding and reshowing the form never attaches the PrintPage
    ''' handler a second time.
    ''' </summary>
    Private Sub FrmCNReconciliation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
        AddHandler MyPrintDocument.PrintPage, AddressOf Printdocument_PrintPage
    End Sub
    ''' <summary>
    ''' 加载信息
    ''' </summary>
    ''' <remarks>设定格式化数据</remarks>
    Public Sub loadInfo()
        Try
            If mflt Is Nothing Then Exit Sub

            ' The chooser is re-read on every call, so Refresh uses whatever account and dates the
            ' chooser currently holds.
            mFID = mflt.cbAcct.SelectedValue
            mBegDate = mflt.dtpBeginDate.Value
            mEndDate = mflt.dtpEndDate.Value

            Dim dr As DataRow = Nothing
            Dim dt As New DataTable
            Dim dtBank As DataTable = Nothing
            Dim dtDay As DataTable = Nothing
            Dim dtRe As DataTable = Nothing
            Dim CurDate As String

            ' Result table with five journal-side columns and five statement-side columns. Only
            ' the two date columns are typed. The rest hold text, so amounts are stored already
            ' formatted with idsCurFmt.
            dt.Columns.Add("Bank") '银行账目摘要名称
            dt.Columns.Add("BankDate", Type.GetType("System.DateTime")) '银行账目摘要时间
            dt.Columns.Add("BankSettlement") '银行账目结算方式
            dt.Columns.Add("BankNum") '银行账目结算号
            dt.Columns.Add("BankMoney") '银行账目摘要金额

            dt.Columns.Add("Day") '银行对账单账目摘要名称
            dt.Columns.Add("DayDate", Type.GetType("System.DateTime")) '银行对账单账目摘要时间
            dt.Columns.Add("DaySettlement") '银行对账单结算方式
            dt.Columns.Add("DayNum") '银行对账单结算号
            dt.Columns.Add("DayMoney") '银行对账单银行账目摘要金额
            Dim dBankMoney As String = ""
            Dim dDayMoney As String = ""
            Dim dBankAloneMoney As String = ""
            Dim dDayAloneMoney As String = ""
            Dim dBankMoneyAdjust As String = ""
            Dim dDayMoneyAdjust As String = ""
            Dim dBankMoneys As String = ""
            Dim dDayMoneys As String = ""
            Dim dtAcct As DataTable = Nothing '帐户信息
            Dim dBankJournal As DataTable = Nothing '银行帐目信息
            Dim dBankState As DataTable = Nothing '对账单信息
            Dim szSel As String = ""
            Dim BankAloneMoney As Double = 0 '银行系统金额
            Dim DayMoney As Double = 0 '银行对账单余额
            Dim CurMoney As Double = 0
            Dim dtUnPostMiss As DataTable = Nothing

            ' Only an account with FAcctType=1 and this FID is read. Without such a row, the
            ' opening balances below are not computed.
            szSel = "Select * from S_CNAcct where FAcctType=1 And FID=" & mFID & ""
            dtAcct = SelectRecord(szSel).Tables(0)
            If dtAcct Is Nothing Then Exit Sub
            If dtAcct.Rows.Count > 0 Then
                BankAloneMoney = vNes(dtAcct.Rows(0).Item("FDayBalance")) '银行日记账余额
                DayMoney = vNes(dtAcct.Rows(0).Item("FBankBalance")) '银行对账单余额
                ' Unposted (IsPost=0) journal entries with both ends of the range inclusive,
                ' written as #-delimited date literals.
                szSel = "Select * from S_CNJournal where FAcctID=" & mFID & " And IsPost=0"
                szSel &= " And AddDate>=#" & mBegDate.ToString("yyyy-MM-dd") & "# And AddDate<=#" & mEndDate.ToString("yyyy-MM-dd") & "#"
                dBankJournal = SelectRecord(szSel).Tables(0)
                If dBankJournal IsNot Nothing Then
                    dBankMoney = vNes(dBankJournal.Compute("Sum(DebitMoney)", "true"))
                    '期初企业未达账
                    dtUnPostMiss = getDrReturnDt(dBankJournal.Select("FOutStandEntry=0"), dBankJournal)
                    ' Signs are kept here as well. A journal balance of 1000 with opening
                    ' debits 200 and credits 50 gives 1150, and a balance of -1000 gives -850.
                    dBankAloneMoney = BankAloneMoney + vNes(dtUnPostMiss.Compute("Sum(DebitMoney)", "true")) - vNes(dtUnPostMiss.Compute("Sum(CreditMoney)", "true"))
                End If
                ' The same opening computation for unposted statement lines, whose amount columns
                ' carry an F prefix.
                szSel = "Select * from S_CNBankStateMent where FAcctID=" & mFID & " And IsPost=0"
                szSel &= " And FDate>=#" & mBegDate.ToString("yyyy-MM-dd") & "# And FDate<=#" & mEndDate.ToString("yyyy-MM-dd") & "#"
                dBankState = SelectRecord(szSel).Tables(0)
                If dBankState IsNot Nothing Then
                    dBankMoneys = vNes(dBankState.Compute("Sum(FDebitMoney)", "true"))
                    '期初银行未达账
                    dtUnPostMiss = getDrReturnDt(dBankState.Select("FOutStandEntry=0"), dBankState)
                    ' The balance keeps its stored sign; on the statement a credit is money in. A
                    ' balance of 1000 with opening debits 200 and credits 50 gives 850.
                    dDayAloneMoney = DayMoney - vNes(dtUnPostMiss.Compute("Sum(FDebitMoney)", "true")) + vNes(dtUnPostMiss.Compute("Sum(FCreditMoney)", "true"))
                End If
            End If

            ' Journal detail, aliased to Chinese names so the totals and the loop below can
            ' address them. It is ordered by date, so positional pairing lists rows
            ' chronologically.
            szSel = "Select FID as mID,AddDate as 日期,SettlementNum as 结算号,Summary as 摘要,DebitMoney as 借方金额,CreditMoney as 贷方金额,Settlement as 结算方式 from S_CNJournal where FAcctID=" & mFID & " And IsPost=0"
            szSel &= " And AddDate>=#" & mBegDate.ToString("yyyy-MM-dd") & "# And AddDate<=#" & mEndDate.ToString("yyyy-MM-dd") & "#  Order By AddDate"
            dtBank = SelectRecord(szSel).Tables(0)
            If dtBank Is Nothing Then Exit Sub
            ' dBankMoney becomes the journal debit total and dDayMoney the journal credit total,
            ' both as formatted strings. They feed the statement side's add and deduct rows and
            ' its adjusted balance.
            dBankMoney = Format(vNes(dtBank.Compute("Sum(借方金额)", "true")), idsCurFmt)
            dDayMoney = Format(vNes(dtBank.Compute("Sum(贷方金额)", "true")), idsCurFmt)

            ' Every statement alias ends in 1, which keeps the names distinct from the journal
            ' aliases when UniteDataTable appends them as extra columns.
            szSel = "Select FID as mID1,FDate as 日期1,FSettlement as 结算号1,FSummary as 摘要1,FDebitMoney as 借方金额1,FCreditMoney as 贷方金额1,FClearingForm as 结算方式1 from S_CNBankStateMent where FAcctID=" & mFID & " And IsPost=0"
            szSel &= " And FDate>=#" & mBegDate.ToString("yyyy-MM-dd") & "# And FDate<=#" & mEndDate.ToString("yyyy-MM-dd") & "# Order By FDate"
            dtDay = SelectRecord(szSel).Tables(0)
            If dtDay Is Nothing Then Exit Sub
            ' dBankMoneys is the statement debit total and dDayMoneys the statement credit total.
            ' On the journal side, statement credits are added and statement debits deducted.
            dBankMoneys = Format(vNes(dtDay.Compute("Sum(借方金额1)", "true")), idsCurFmt)
            dDayMoneys = Format(vNes(dtDay.Compute("Sum(贷方金额1)", "true")), idsCurFmt)


            ' The first two rows hold the opening balances, then each side's additions. Each
            ' side's additions come from the other ledger: the journal side uses statement credits
            ' and the statement side uses journal debits.
            dr = dt.NewRow
            dr("Bank") = "银行日记账余额"
            dr("BankMoney") = Format(vNes(dBankAloneMoney), idsCurFmt)
            dr("Day") = "银行对账单余额"
            dr("DayMoney") = Format(vNes(dDayAloneMoney), idsCurFmt)
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("Bank") = "加：银行已收，企业未收"
            dr("BankMoney") = Format(vNes(dDayMoneys), idsCurFmt)
            dr("Day") = "加：企业已收，银行未收"
            dr("DayMoney") = Format(vNes(dBankMoney), idsCurFmt)
            dt.Rows.Add(dr)

            ' Journal and statement rows are paired purely by position after each is sorted by
            ' date, never matched by amount or settlement number. For example, 3 journal rows and
            ' 5 statement rows give 5 rows, the last 2 with an empty journal side.
            dtRe = UniteDataTable(dtBank, dtDay, "mt")
            If dtRe Is Nothing Then Exit Sub
            For i As Integer = 0 To dtRe.Rows.Count - 1
                CurDate = Nes(dtRe.Rows(i).Item("日期"))
                ' Each side shows one amount: the debit, or the credit when the debit is zero. A
                ' row with debit 0 and credit 150 shows 150 and does not say which column it came
                ' from.
                CurMoney = vNes(dtRe.Rows(i).Item("借方金额"))
                If CurMoney = 0 Then
                    CurMoney = vNes(dtRe.Rows(i).Item("贷方金额"))
                End If
                dr = dt.NewRow
                ' A blank date is left unset, so the DateTime column keeps DBNull instead of
                ' receiving an empty string.
                If CurDate <> "" Then dr("BankDate") = CurDate
                dr("Bank") = Nes(dtRe.Rows(i).Item("摘要"))
                dr("BankSettlement") = Nes(dtRe.Rows(i).Item("结算方式"))
                dr("BankNum") = Nes(dtRe.Rows(i).Item("结算号"))
                dr("BankMoney") = Format(CurMoney, idsCurFmt)
                CurDate = Nes(dtRe.Rows(i).Item("日期1"))
                CurMoney = vNes(dtRe.Rows(i).Item("借方金额1"))
                If CurMoney = 0 Then
                    CurMoney = vNes(dtRe.Rows(i).Item("贷方金额1"))
                End If
                If CurDate <> "" Then dr("DayDate") = CurDate
                dr("Day") = Nes(dtRe.Rows(i).Item("摘要1"))
                dr("DaySettlement") = Nes(dtRe.Rows(i).Item("结算方式1"))
                dr("DayNum") = Nes(dtRe.Rows(i).Item("结算号1"))
                dr("DayMoney") = Format(CurMoney, idsCurFmt)
                dt.Rows.Add(dr)
            Next

            ' These two totals were formatted when they were summed, so they are stored as they
            ' are.
            dr = dt.NewRow
            dr("Bank") = "减：银行已付，企业未付"
            dr("BankMoney") = dBankMoneys
            dr("Day") = "减：企业已付，银行未付"
            dr("DayMoney") = dDayMoney
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("Bank") = "调整后（银行存款日记账）余额"
            dBankMoneyAdjust = Format(Convert.ToDouble(dBankAloneMoney) + Convert.ToDouble(dDayMoneys) - Convert.ToDouble(dBankMoneys), idsCurFmt)
            dr("BankMoney") = dBankMoneyAdjust
            dr("Day") = "调整后（银行对账单）余额"
            ' The statement side is adjusted with the journal totals. Example: 850 + journal
            ' debits 400 - journal credits 150 = 1100.
            dDayMoneyAdjust = Format(Convert.ToDouble(dDayAloneMoney) + Convert.ToDouble(dBankMoney) - Convert.ToDouble(dDayMoney), idsCurFmt)
            dr("DayMoney") = dDayMoneyAdjust
            dt.Rows.Add(dr)


            ' Binding replaces the previous result on each load. Headers, widths and right
            ' alignment of the two amount columns are then applied again. Sorting is turned off
            ' because the row order itself carries the meaning.
            dgvInfo.DataSource = dt
            dgvInfo.Columns("Bank").HeaderText = "项目（企业未达账）"
            dgvInfo.Columns("BankDate").HeaderText = "日期"
            dgvInfo.Columns("BankSettlement").HeaderText = "结算方式"
            dgvInfo.Columns("BankNum").HeaderText = "结算号"
            dgvInfo.Columns("BankMoney").HeaderText = "金额"

            dgvInfo.Columns("Day").HeaderText = "项目（银行未达账）"
            dgvInfo.Columns("DayDate").HeaderText = "日期"
            dgvInfo.Columns("DaySettlement").HeaderText = "结算方式"
            dgvInfo.Columns("DayNum").HeaderText = "结算号"
            dgvInfo.Columns("DayMoney").HeaderText = "金额"
            dgvInfo.Columns("Bank").Width = 180
            dgvInfo.Columns("Day").Width = 180
            dgvInfo.Columns("BankMoney").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("DayMoney").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            StopSort()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns dt1's columns followed by dt2's, with row i of dt1 beside row i of dt2. dt2's
    ''' columns are added by name only, so its values are stored as text through ToString, and
    ''' DBNull becomes an empty string. A column name that already exists in dt1 throws, which is
    ''' logged and yields Nothing.
    ''' </summary>
    Private Function UniteDataTable(ByVal dt1 As DataTable, ByVal dt2 As DataTable, ByVal DTName As String) As DataTable
        Try
            Dim dtDesStruct As DataTable = dt1.Clone()
            For i As Integer = 0 To dt2.Columns.Count - 1
                dtDesStruct.Columns.Add(dt2.Columns(i).ColumnName)
            Next
            ' One buffer sized for all columns is reused for every dt1 row. Only its first
            ' dt1.Columns.Count slots are overwritten, so the dt2 slots stay Nothing until the
            ' loops below fill them.
            Dim objArr(dtDesStruct.Columns.Count - 1) As Object
            For i As Integer = 0 To dt1.Rows.Count - 1
                dt1.Rows(i).ItemArray.CopyTo(objArr, 0)
                dtDesStruct.Rows.Add(objArr)
            Next

            ' When dt1 has at least as many rows, dt2 fills the top rows and any extra dt1 rows
            ' keep empty dt2 columns.
            If dt1.Rows.Count >= dt2.Rows.Count Then
                For m As Integer = 0 To dt2.Rows.Count - 1
                    For n As Integer = 0 To dt2.Columns.Count - 1
                        dtDesStruct.Rows(m)(n + dt1.Columns.Count) = dt2.Rows(m)(n).ToString()
                    Next
                Next
            Else
                ' When dt2 is longer, empty rows are appended first so every dt2 row has a target.
                ' With 2 and 5 rows, k runs from 0 to 2 and adds 3 rows.
                For k As Integer = 0 To dt2.Rows.Count - dt1.Rows.Count - 1
                    Dim new_drRow As DataRow = dtDesStruct.NewRow()
                    dtDesStruct.Rows.Add(new_drRow)
                Next
                For m As Integer = 0 To dt2.Rows.Count - 1
                    For n As Integer = 0 To dt2.Columns.Count - 1
                        dtDesStruct.Rows(m)(n + dt1.Columns.Count) = dt2.Rows(m)(n).ToString()
                    Next
                Next
            End If
            dtDesStruct.TableName = DTName
            Return dtDesStruct
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 关闭排序
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StopSort()
        Dim i As Integer
        Try
            ' Applied to every bound column, so clicking a header cannot reorder the
            ' reconciliation rows.
            For i = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        ' Reloads with the chooser's current values without showing the chooser.
        loadInfo()
    End Sub

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If CheckPrinter() = False Then Exit Sub
            ' Passing True skips the printer dialog, so the preview uses a new PrintDialog's
            ' default printer settings.
            If SetupThePrinting(True) Then
                PrintPreviewDialog1.Text = "打印预览 - " & "余额调节表"
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = MyPrintDocument
                CType(PrintPreviewDialog1, Form).WindowState = FormWindowState.Maximized
                Dim i As Integer
                ' Relabels the built-in preview toolbar by item position. The print button stays
                ' hidden unless Managers() or cCanPrint() returns True, the same rule
                ' tsPrint_Click applies.
                For i = 0 To PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf PrintPreviewDialog1.Controls.Item(i) Is ToolStrip Then
                        Dim objTs As ToolStrip
                        Dim objTssplit_btn As ToolStripSplitButton
                        objTs = PrintPreviewDialog1.Controls(i)
                        objTs.Items(0).ToolTipText = "打印"
                        objTs.Items(0).Visible = Managers() OrElse cCanPrint()
                        objTs.Items(1).ToolTipText = "缩放"
                        objTssplit_btn = objTs.Items(1)
                        objTssplit_btn.DropDown.Items(0).Text = "自动"
                        objTs.Items(3).ToolTipText = "一页"
                        objTs.Items(4).ToolTipText = "双页"
                        objTs.Items(5).ToolTipText = "三页"
                        objTs.Items(6).ToolTipText = "四页"
                        objTs.Items(7).ToolTipText = "六页"
                        objTs.Items(9).ToolTipText = "关闭"
                        objTs.Items(9).Text = "关闭(C)"
                        objTs.Items(11).Text = "页码(P)"
                    End If
                Next
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private IsPrintView As Boolean = False
    ''' <summary>
    ''' 页面设置
    ''' </summary>
    ''' <param name="_IsPrintView">是否打印预览</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            ' For a real print, the printer dialog is shown with page ranges, selection and
            ' print-to-file disabled. Anything other than OK returns False, so nothing prints.
            IsPrintView = _IsPrintView
            Dim MyPrintDialog As New System.Windows.Forms.PrintDialog
            If Not IsPrintView Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Return False
                    End If
                End With
            End If
            ' Printer settings come from the dialog, with a margin of 40 on each side, in
            ' hundredths of an inch.
            With MyPrintDocument
                .DocumentName = "余额调节表"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                .DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
            End With
            ' The printer is rebuilt over the current dgvInfo with a title and a footer naming the
            ' chooser's account and currency text, so it reflects the latest loadInfo.
            MyDataGridViewPrinter = New DataGridViewPrinter(dgvInfo, MyPrintDocument, True, True, "余额调节表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            MyDataGridViewPrinter.BottomInfo = "账户名称：" & mflt.cbAcct.Text.Trim() & "   币别：" & mflt.txtCuy.Text.Trim() & "   "
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function


    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' DrawDataGridView returning True asks MyPrintDocument for another page, and False
            ' ends the job.
            If MyDataGridViewPrinter.DrawDataGridView(ev.Graphics) Then
                ev.HasMorePages = True
                Exit Sub
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
            ' Managers may always print. Anyone else needs cCanPrint(), otherwise MsgInfo is shown
            ' and the method stops.
            If Not Managers() Then
                If Not cCanPrint() Then MsgInfo() : Exit Sub
            End If
            If CheckPrinter() = False Then Exit Sub
            ' Print() starts only after the printer dialog has returned OK.
            If SetupThePrinting(False) Then MyPrintDocument.Print()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Public Sub New(ByRef _mflt As FrmCNReconciliationChoose)
        InitializeComponent()
        Me.Icon = GetIcon()
        ' The chooser reference is kept for loading, filtering and the print footer. The first
        ' loadInfo runs from Load, not here.
        mflt = _mflt
    End Sub

    Private Sub tsFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        If mflt Is Nothing Then Exit Sub
        ' Reopens the chooser modally and reloads only on OK, so cancelling keeps the current
        ' grid.
        If mflt.ShowDialog() = Windows.Forms.DialogResult.OK Then
            loadInfo()
        End If
    End Sub
End Class
