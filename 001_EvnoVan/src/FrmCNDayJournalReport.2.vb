''' <summary>
''' Builds a summary cash or bank journal report for one account and lets it be previewed or
''' printed. loadInfo reads the account, date range and journal type from the filter dialog held in
''' mflt. It then adds an opening or carried-forward row through FirstRow and walks the account's
''' journal rows in date order. Instead of the entries themselves, it adds daily, monthly and yearly
''' subtotal rows through ReRow, then a grand total, and binds the table to dgvInfo.
''' SetupThePrinting must run before each print or preview, because it configures MyPrintDocument
''' and creates the grid printer that Printdocument_PrintPage draws from. A user close only hides
''' the form, so the instance and its filter dialog are reused.
''' </summary>
Public Class FrmCNDayJournalReport
#Region "全局变量"
    ''' <summary>
    ''' Filter dialog supplied by the constructor; loadInfo reads every selection from it and
    ''' tsFilter reopens it, and with no dialog both return without doing anything.
    ''' </summary>
    Friend mflt As FrmCNDayJournalReportChoose
#Region "打印"

    ''' <summary>
    ''' Replaced by each SetupThePrinting call and drawn one page at a time from
    ''' Printdocument_PrintPage.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    ''' <summary>
    ''' One document for the form's lifetime; its PrintPage handler is attached once in Load, while
    ''' SetupThePrinting replaces its printer and page settings before every print or preview.
    ''' </summary>
    Private MyPrintDocument As New System.Drawing.Printing.PrintDocument

#End Region
#End Region

#Region "属性"
    Private _FAcctID As Integer = -1
    ''' <summary>
    ''' TEXT :账户ID
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FAcctID() As Integer
        Get
            Return Me._FAcctID
        End Get
        Set(ByVal value As Integer)
            Me._FAcctID = value
        End Set
    End Property
    Private _FCurrencyID As Integer = -1
    ''' <summary>
    ''' TEXT:币别ID
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FCurrencyID() As Integer
        Get
            Return Me._FCurrencyID
        End Get
        Set(ByVal value As Integer)
            Me._FCurrencyID = value
        End Set
    End Property
    ''' <summary>
    ''' loadInfo splits this on '|' into the two bounds and the mode; the Peroid form carries
    ''' yyyy-MM months, the Currency form yyyy-MM-dd days.
    ''' </summary>
    Private _fDate As String = "" 'yyyy-MM-dd|yyyy-MM-dd|模式(Currency币别，Peroid时间段)
    ''' <summary>
    ''' yyyy-MM-dd|yyyy-MM-dd|模式(Currency币别，Peroid时间段)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property fDate() As String
        Get
            Return Me._fDate
        End Get
        Set(ByVal value As String)
            Me._fDate = value
        End Set
    End Property
    ''' <summary>
    ''' Passed as the direction flag to every row builder; a row reads 借 when this flag equals
    ''' whether the balance is negative.
    ''' </summary>
    Private _IsDebit As Boolean = False
    ''' <summary>
    ''' True:贷，False:借
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsDebit() As Boolean
        Get
            Return Me._IsDebit
        End Get
        Set(ByVal value As Boolean)
            Me._IsDebit = value
        End Set
    End Property
    ''' <summary>
    ''' Filters journal rows by JouranalType and picks the titles; a value other than 0 or 1 leaves
    ''' the window title unchanged but prints under the bank title.
    ''' </summary>
    Private _jourType As Integer = 0
    ''' <summary>
    ''' 0：现金，1：银行
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property JourType() As Integer
        Get
            Return Me._jourType
        End Get
        Set(ByVal value As Integer)
            Me._jourType = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Each time the form gains focus, the main window's menu is switched back to the main-UI set;
    ''' this is skipped while _Main is unassigned.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private _mName As String = ""
    ''' <summary>
    ''' Records whether the last SetupThePrinting call was for a preview, which is what makes it
    ''' skip the printer dialog.
    ''' </summary>
    Private IsPrintView As Boolean = False
    '窗体改变大小启动
    Private blnChangeState As Boolean = False
    ''' <summary>
    ''' Only the reference to the filter dialog is kept, so each loadInfo call sees whatever the
    ''' user last chose in it.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNDayJournalReportChoose)

        InitializeComponent()
        Me.Icon = CommonClass.ModCommon.GetIcon()
        Me.mflt = _mflt
    End Sub

    ''' <summary>
    ''' Load fires only on first show, not when a hidden form is shown again, so the report is built
    ''' and the PrintPage handler attached once per instance.
    ''' </summary>
    Private Sub FrmCNDayJournalReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Me.loadInfo()
        '事件
        AddHandler MyPrintDocument.PrintPage, AddressOf Me.Printdocument_PrintPage

    End Sub

#Region "esc"

    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        ' Only an OK from the modal filter dialog rebuilds the report; cancelling keeps the
        ' current grid.
        If mflt Is Nothing Then Return
        '弹出查询
        If mflt.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        loadInfo()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the whole table on each call; any exception stops the rebuild, is logged and shown
    ''' under code CN00120, and leaves the grid bound to its previous table.
    ''' </summary>
    Public Sub loadInfo()
        Try
            If mflt Is Nothing Then Exit Sub
            FAcctID = mflt.cbAcct.SelectedValue
            ' This is reset on every load, so a non-negative balance shows as debit and a negative
            ' one as credit. Balances are shown as absolute values, so -200 prints as 200.00.
            IsDebit = False
            If mflt.rbPeroid.Checked Then
                ' Peroid mode takes the month pickers and Currency mode the day pickers, so the
                ' two modes store different date precisions in fDate.
                fDate = mflt.dptBeg.Value.ToString("yyyy-MM") & "|" & mflt.dptEnd.Value.ToString("yyyy-MM") & "|Peroid"
            Else
                fDate = mflt.dtpDateBeg.Value.ToString("yyyy-MM-dd") & "|" & mflt.dtpDateEnd.Value.ToString("yyyy-MM-dd") & "|Currency"
            End If
            JourType = mflt.mAType
            If JourType = 1 Then
                Me.Text = "银行存款统计报表"
            ElseIf JourType = 0 Then
                Me.Text = "现金统计报表"
            End If

            '页面上的临时变量
            Dim EndFExchange As Double = 0
            Dim fcreatedate As DateTime = Nothing
            Dim _perCreateDate As DateTime = Nothing
            Dim CurdayDbMoney As Double = 0
            Dim CurdayCbMoney As Double = 0
            Dim _begDbMoney As Double = 0
            Dim _begCbMoney As Double = 0
            Dim EndDayDbMoney As Double = 0
            Dim EndDayDbMoney_m As Double = 0
            Dim EndDayDbMoney_t As Double = 0
            Dim EndDayCbMoney As Double = 0
            Dim EndDayCbMoney_m As Double = 0
            Dim EndDayCbMoney_t As Double = 0
            Dim _begFCreateDate As DateTime = Nothing
            Dim _endFCreateDate As DateTime = Nothing
            Dim fdate_Type As String = ""
            Dim IsYear As Boolean = False
            Dim IsMonth As Boolean = False
            Dim IsDay As Boolean = False
            Dim _curDate As DateTime = Nothing
            Dim _PerRowDate As String = ""
            Dim _curDb As Double = 0
            Dim _curCb As Double = 0
            Dim EndBBalance As Double = 0
            Dim EndYBalance_EV As Double = 0
            Dim EndYBalance As Double = 0
            Dim _hdt As DataRow = Nothing
            Dim sql As String = ""
            Dim dt As DataTable = Nothing
            ' Amount columns are typed Decimal, which is how FormatMoneyColumn later picks them
            ' out; date, summary and direction stay plain text.
            Dim dgt As New DataTable
            dgt.Columns.Add("日期")
            dgt.Columns.Add("摘要")
            dgt.Columns.Add("借方金额(原币)", Type.GetType("System.Decimal"))
            dgt.Columns.Add("贷方金额(原币)", Type.GetType("System.Decimal"))
            dgt.Columns.Add("借方金额(本币)", Type.GetType("System.Decimal"))
            dgt.Columns.Add("贷方金额(本币)", Type.GetType("System.Decimal"))
            dgt.Columns.Add("方向")
            dgt.Columns.Add("余额(原币)", Type.GetType("System.Decimal"))
            dgt.Columns.Add("余额(本币)", Type.GetType("System.Decimal"))
            If fDate.Trim <> "" Then
                _begFCreateDate = Convert.ToDateTime(fDate.Split("|"c)(0))
                _endFCreateDate = Convert.ToDateTime(fDate.Split("|"c)(1))
                fdate_Type = Nes(fDate.Split("|"c)(2))
                If fdate_Type = "Peroid" Then
                    ' A month-only end bound parses to the first of that month, so for March it
                    ' gains 31 - 1 = 30 days and lands on the 31st, taking in the whole end month.
                    _endFCreateDate = _endFCreateDate.AddDays(Date.DaysInMonth(_endFCreateDate.Year, _endFCreateDate.Month) - 1)
                End If
            End If

            ' The account's FDayBalance becomes the starting balance, while FDayDbAccumulate and
            ' FDayCbAccumulate are only added into the grand total row.
            sql = "Select FAcctName,FCurrency,FAcctType,FDayBalance,FBankBalance,FDayDbAccumulate,FDayCbAccumulate,FExchange from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=" & FAcctID & ""
            dt = CommonClass.ModCommon.SelectRecord(sql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                EndBBalance = vNes(dt.Rows(0)("FDayBalance"))
                EndYBalance_EV = vNes(dt.Rows(0)("FDayDbAccumulate"))
                EndYBalance = vNes(dt.Rows(0)("FDayCbAccumulate"))
                EndFExchange = vNes(dt.Rows(0)("FExchange"))
            End If
            ' Sums every earlier day's debits and credits before the report start, using a
            ' #-delimited date literal, to build the carried-forward row.
            sql = "Select AddDate,Sum(DebitMoney) as allDbMoney," & _
                  "Sum(CreditMoney) as allCdMoney from S_CNJournal where FAcctID=" & FAcctID & _
                  " And JouranalType=" & JourType & " And AddDate<#" & Nes(_begFCreateDate.ToString("yyyy-MM-dd")) & "# Group by AddDate order by AddDate asc"
            dt = CommonClass.ModCommon.SelectRecord(sql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            ' A missing result table ends the load before anything is bound, so the grid keeps its
            ' previous contents.
            If dt Is Nothing Then Exit Sub
            '结转金额
            If dt.Rows.Count > 0 Then
                _PerRowDate = Nes(dt.Rows(0)("AddDate"))
                If _PerRowDate <> "" Then
                    Dim dtm As DateTime = Convert.ToDateTime(_PerRowDate)
                    _curDate = CDate(dtm.ToString("yyyy-MM-dd"))
                    If _curDate >= _begFCreateDate Then
                        Call FirstRow(dgt, IsDebit, CurdayDbMoney, CurdayCbMoney, EndBBalance, True, EndFExchange)
                    Else
                        ' All earlier days are summed and the net is added to the account balance:
                        ' debits 500 and 200, credits 100 and a balance of 1000 give a 上期结转 row
                        ' with debit 700, credit 100 and balance 1600.
                        CurdayDbMoney += vNes(dt.Compute("SUM(allDbMoney)", "true"))
                        CurdayCbMoney += vNes(dt.Compute("SUM(allCdMoney)", "true"))
                        EndBBalance += CurdayDbMoney - CurdayCbMoney
                        Call FirstRow(dgt, IsDebit, CurdayDbMoney, CurdayCbMoney, EndBBalance, False, EndFExchange)
                    End If
                End If
            Else
                ' With no earlier entries the first row is 期初余额, with blank debit and credit cells
                ' and the account's own balance.
                Call FirstRow(dgt, IsDebit, CurdayDbMoney, CurdayCbMoney, EndBBalance, True, EndFExchange)
            End If
            ' Fetches every journal row of this account and type in date order; the date range is
            ' applied in the loop so that look-ahead can still see neighbouring rows.
            sql = "Select FID,FIdentify,IsPost,AddDate as 日期,CashierNum as 出纳编号,Opposite as 对方科目,VoucherNum as 凭证号,Settlement as 结算方式,SettlementNum as 结算号,Summary as 摘要,DebitMoney as 借方金额,CreditMoney as 贷方金额,Exchange as 汇率,DepartMent as 部门,Personnel as 职员,CheckProject as 核算项目,BType as 往来单位,PostUser as 过账人,BulidUser as 制单人 from S_CNJournal where JouranalType=" & JourType & " And FAcctID=" & FAcctID & " order by AddDate"
            dt = CommonClass.ModCommon.SelectRecord(sql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            '当期发生额
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The date text is converted implicitly to DateTime here, so an unparsable value
                ' raises an error that aborts the whole load.
                fcreatedate = Nes(dt.Rows(i)("日期"))
                ' Rows outside the chosen range are skipped before they touch any running total.
                If (fdate_Type = "Peroid" Or fdate_Type = "Currency") AndAlso (fcreatedate < _begFCreateDate Or fcreatedate > _endFCreateDate) Then Continue For
                ' The flags reflect only the latest included row, which is what lets the block
                ' after the loop tell which closing subtotals are still missing.
                IsMonth = False
                IsYear = False
                IsDay = False
                _begDbMoney = vNes(dt.Rows(i)("借方金额"))
                _begCbMoney = vNes(dt.Rows(i)("贷方金额"))
                EndFExchange = vNes(dt.Rows(i)("汇率"))
                ' The balance runs across all included rows, while the day, month (_m) and year
                ' (_t) totals each restart at their own boundary.
                EndBBalance += _begDbMoney - _begCbMoney
                EndDayDbMoney = EndDayDbMoney + _begDbMoney
                EndDayCbMoney = EndDayCbMoney + _begCbMoney

                EndDayDbMoney_m = EndDayDbMoney_m + _begDbMoney
                EndDayCbMoney_m = EndDayCbMoney_m + _begCbMoney
                EndDayDbMoney_t = EndDayDbMoney_t + _begDbMoney
                EndDayCbMoney_t = EndDayCbMoney_t + _begCbMoney
                ' The last row of the whole result only closes its day; its month and year
                ' subtotals are added after the loop.
                Select Case i
                    Case dt.Rows.Count - 1
                        _hdt = ReRow(dgt, "本日合计", EndDayDbMoney, EndDayCbMoney, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy-MM-dd"))
                        If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                        IsDay = True

                    Case Else
                        ' Look-ahead compares this row with the next row of the full result, in or
                        ' out of range, to decide which boundaries end here.
                        _perCreateDate = Convert.ToDateTime(dt.Rows(i + 1)("日期"))
                        If fcreatedate.ToString("yyyy-MM-dd") <> _perCreateDate.ToString("yyyy-MM-dd") Then
                            IsDay = True
                            _hdt = ReRow(dgt, "本日合计", EndDayDbMoney, EndDayCbMoney, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy-MM-dd"))
                            If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                            EndDayDbMoney = 0
                            EndDayCbMoney = 0
                        End If
                        ' A row on the 31st followed by one on the 1st adds a day subtotal and
                        ' then a 本期合计 for the month, with the same running balance on both.
                        If fcreatedate.ToString("yyyy-MM") <> _perCreateDate.ToString("yyyy-MM") Then
                            IsMonth = True
                            _hdt = ReRow(dgt, "本期合计", EndDayDbMoney_m, EndDayCbMoney_m, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy-MM"))
                            If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                            EndDayDbMoney_m = 0
                            EndDayCbMoney_m = 0
                        End If
                        If fcreatedate.ToString("yyyy") <> _perCreateDate.ToString("yyyy") Then
                            IsYear = True
                            ' Before the year totals reset, they are folded into
                            ' CurdayDbMoney/CurdayCbMoney, which began as the carried-forward sums
                            ' and so grow into the report-wide totals.
                            CurdayDbMoney = CurdayDbMoney + EndDayDbMoney_t
                            CurdayCbMoney = CurdayCbMoney + EndDayCbMoney_t
                            _hdt = ReRow(dgt, "本年累计", EndDayDbMoney_t, EndDayCbMoney_t, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy"))
                            If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                            EndDayDbMoney_t = 0
                            EndDayCbMoney_t = 0
                        End If

                End Select

            Next
            ' If no row fell inside the range all flags are False and no closing subtotals are
            ' added; otherwise each level not already closed gets one, dated from the last
            ' included row.
            If IsDay Or IsMonth Or IsYear Then
                If IsDay = False Then
                    _hdt = ReRow(dgt, "本日合计", EndDayDbMoney, EndDayCbMoney, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy-MM-dd"))
                    If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                End If
                If IsMonth = False Then
                    _hdt = ReRow(dgt, "本期合计", EndDayDbMoney_m, EndDayCbMoney_m, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy-MM"))
                    If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                End If
                If IsYear = False Then
                    _hdt = ReRow(dgt, "本年累计", EndDayDbMoney_t, EndDayCbMoney_t, EndBBalance, _IsDebit, EndFExchange, fcreatedate.ToString("yyyy"))
                    If _hdt IsNot Nothing Then dgt.Rows.Add(_hdt)
                End If
            End If
            ' Folds in the final year's totals, which no year boundary inside the loop has added
            ' yet.
            CurdayDbMoney = CurdayDbMoney + EndDayDbMoney_t
            CurdayCbMoney = CurdayCbMoney + EndDayCbMoney_t
            EndDayDbMoney = 0
            EndDayCbMoney = 0
            EndDayDbMoney_m = 0
            EndDayCbMoney_m = 0
            EndDayDbMoney_t = 0
            EndDayCbMoney_t = 0

            '合计
            _hdt = dgt.NewRow
            _hdt("摘要") = "合 计"
            ' Same direction rule as ReRow and FirstRow, applied to the closing balance.
            If _IsDebit = (EndBBalance < 0) Then
                _hdt("方向") = "借"
            Else
                _hdt("方向") = "贷"
            End If
            ' Grand debit is the carried and in-range debits plus the account's FDayDbAccumulate:
            ' 100 carried, 300 in range and 50 accumulated give 450.
            _hdt("借方金额(原币)") = Format(Math.Abs(CurdayDbMoney + EndYBalance_EV), idsCurFmt)
            _hdt("贷方金额(原币)") = Format(Math.Abs(CurdayCbMoney + EndYBalance), idsCurFmt)
            ' Local-currency totals use the last rate seen, or the currency's rate when no journal
            ' row was included.
            _hdt("借方金额(本币)") = Format(Math.Abs((CurdayDbMoney + EndYBalance_EV) * EndFExchange), idsCurFmt)
            _hdt("贷方金额(本币)") = Format(Math.Abs((CurdayCbMoney + EndYBalance) * EndFExchange), idsCurFmt)
            ' The sign is dropped here as well; the direction above tells a negative closing balance
            ' from a positive one.
            _hdt("余额(原币)") = Format(Math.Abs(EndBBalance), idsCurFmt)
            _hdt("余额(本币)") = Format(Math.Abs(EndBBalance * EndFExchange), idsCurFmt)
            dgt.Rows.Add(_hdt)
            ' Binding must come before FormatMoneyColumn and DataGridViewNoSort, because both work
            ' on the grid columns that binding creates.
            Me.dgvInfo.DataSource = dgt
            FormatMoneyColumn(dgt)
            DataGridViewNoSort()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 对所有的金额列设置千分位和小数
    ''' </summary>
    ''' <param name="_dt"></param>
    ''' <remarks></remarks>
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        ' Finds grid columns by the DataTable's column names, so it relies on the grid generating
        ' one column per table column; any error is silently ignored.
        Try
            For i As Integer = 0 To _dt.Columns.Count - 1
                If _dt.Columns(i).DataType.Equals(Type.GetType("System.Decimal")) Then
                    ' The n2 format shows thousands separators and two decimals in the current
                    ' culture.
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' 创建数据行
    ''' </summary>
    ''' <param name="_hdt">数据表</param>
    ''' <param name="_summary">摘要</param>
    ''' <param name="_dayDb">借方金额</param>
    ''' <param name="_dayCb">贷方金额</param>
    ''' <param name="_bal">余额</param>
    ''' <param name="_direct">余额为正True,反之为False</param>
    ''' <remarks></remarks>
    Private Function ReRow(ByVal _hdt As DataTable, ByVal _summary As String, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, _
                           ByVal _direct As Boolean, ByVal _exchange As Double, Optional ByVal _fdate As String = "") As DataRow
        ' Builds one subtotal row but does not add it; callers add it themselves and skip it when
        ' this returns Nothing after an error.
        Try
            Dim _rw As DataRow
            _rw = _hdt.NewRow
            If _fdate <> "" Then _rw("日期") = _fdate
            _rw("摘要") = _summary
            ' Zero amounts leave their cells empty rather than showing 0.00.
            If _dayDb <> 0 Then '本期累计借方
                _rw("借方金额(原币)") = Format(Math.Abs(_dayDb), idsCurFmt)
                _rw("借方金额(本币)") = Format(Math.Abs(_dayDb * _exchange), idsCurFmt)
            End If
            If _dayCb <> 0 Then '本期累计贷方
                _rw("贷方金额(原币)") = Format(Math.Abs(_dayCb), idsCurFmt)
                _rw("贷方金额(本币)") = Format(Math.Abs(_dayCb * _exchange), idsCurFmt)
            End If
            ' With the flag False, a balance of 150 reads 借 and -150 reads 贷; both print as 150 in
            ' the balance column.
            If _direct = (_bal < 0) Then '方向
                _rw("方向") = "借"
            Else
                _rw("方向") = "贷"
            End If
            _rw("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt) '余额
            ' Local balance is the absolute balance times the rate: 150 at a rate of 7 gives 1050
            ' before formatting.
            _rw("余额(本币)") = Format(Math.Abs((_bal * _exchange)), idsCurFmt) '余额
            Return _rw
        Catch ex As Exception
            ' Any failure in building the row makes the caller skip that subtotal instead of
            ' aborting the report.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 结转上期的合计金额
    ''' </summary>
    ''' <param name="_hdt">数据表</param>
    ''' <param name="_direct">方向</param>
    ''' <param name="_dayDb">借方金额</param>
    ''' <param name="_dayCb">贷方金额</param>
    ''' <param name="_bal">余额</param>
    ''' <param name="_IsFirst">是否期初余额</param>
    ''' <remarks></remarks>
    Private Function FirstRow(ByVal _hdt As DataTable, ByVal _direct As Boolean, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, _
                              ByVal _IsFirst As Boolean, ByVal _exchange As Double) As DataRow
        ' Unlike ReRow, this adds its row to the table itself, so it must run before the loop to
        ' stay at the top of the report.
        Try
            Dim _rw As DataRow = _hdt.NewRow
            If _IsFirst = True Then
                _rw("摘要") = "期初余额"
            Else
                _rw("摘要") = "上期结转"
            End If
            ' Only the original-currency debit and credit cells are filled here; the
            ' local-currency amount cells stay empty on this row.
            If _dayDb <> 0 Then _rw("借方金额(原币)") = Format(Math.Abs(_dayDb), idsCurFmt)
            If _dayCb <> 0 Then _rw("贷方金额(原币)") = Format(Math.Abs(_dayCb), idsCurFmt)
            If _direct = (_bal < 0) Then
                _rw("方向") = "借"
            Else
                _rw("方向") = "贷"
            End If
            _rw("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt) '余额
            _rw("余额(本币)") = Format(Math.Abs((_bal * _exchange)), idsCurFmt) '余额
            _hdt.Rows.Add(_rw)
            Return _rw
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Reloads with the dialog's current choices without reopening it.
    ''' </summary>
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        loadInfo()
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sorting is turned off because row order carries the meaning; a sort would separate subtotals
    ''' from the days they close.
    ''' </summary>
    Private Sub DataGridViewNoSort()
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Dim stitle As String = ""
        Try
            ' Preview is abandoned when CheckPrinter reports False or setup fails.
            If Not CheckPrinter() Then Exit Sub
            If SetupThePrinting(True) Then
                If JourType = 0 Then
                    stitle = "现金"
                Else
                    stitle = "银行"
                End If
                _mName = stitle & " 日记账统计报表"
                PrintPreviewDialog1.Text = "打印预览 -" & _mName
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = MyPrintDocument
                PrintPreviewDialog1.WindowState = FormWindowState.Maximized
                Dim pBar As ToolStrip
                Dim pSplit As ToolStripSplitButton
                ' Toolbar items are addressed by position, so this relabelling depends on the
                ' order of the dialog's built-in toolbar.
                For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf PrintPreviewDialog1.Controls.Item(i) Is ToolStrip Then
                        pBar = PrintPreviewDialog1.Controls.Item(i)
                        With pBar
                            .Items(0).ToolTipText = "打印"
                            ' The print button inside the preview stays hidden unless Managers()
                            ' or cCanPrint() returns True, matching the check in tsPrint_Click.
                            .Items(0).Visible = Managers() OrElse cCanPrint()
                            .Items(1).ToolTipText = "缩放"
                            pSplit = CType(.Items(1), ToolStripSplitButton)
                            pSplit.DropDown.Items(0).Text = "自动"
                            .Items(3).ToolTipText = "一页"
                            .Items(4).ToolTipText = "双页"
                            .Items(5).ToolTipText = "三页"
                            .Items(6).ToolTipText = "四页"
                            .Items(7).ToolTipText = "六页"
                            .Items(9).ToolTipText = "关闭"
                            .Items(9).Text = "关闭(C)"
                            .Items(11).Text = "页码(P)"
                        End With
                    End If
                Next
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        ' Any error here is logged and shown to the user.
        Try
        ' Non-managers need cCanPrint(); otherwise an info message is shown and nothing prints.
        If Not Managers() Then
            If Not cCanPrint() Then
                CommonClass.ModCommon.MsgInfo()
                Exit Sub
            End If
        End If
        If Not CheckPrinter() Then Exit Sub
        If SetupThePrinting(False) Then
            MyPrintDocument.Print()
        End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Dim stitle As String = ""
        Try
            If JourType = 0 Then
                stitle = "现金"
            Else
                stitle = "银行"
            End If
            _mName = stitle & " 日记账统计报表"
            IsPrintView = _IsPrintView
            ' For a preview the dialog is never shown, so its default printer settings are used.
            Dim PrintDialog1 As New PrintDialog
            If IsPrintView = False Then
                With PrintDialog1
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Return False
                    End If
                End With
            End If
            '设置文档
            With MyPrintDocument
                .DocumentName = _mName
                ' Page settings are copied from the chosen printer before margins are set, so the
                ' margins override the printer's defaults.
                .PrinterSettings = PrintDialog1.PrinterSettings
                .DefaultPageSettings = PrintDialog1.PrinterSettings.DefaultPageSettings
                ' PrintDocument margins are in hundredths of an inch, so 40 is 0.4 inch on each
                ' side.
                .DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
            End With
            ' Drawn from the grid as bound at this moment, so a reload after setup is not
            ' reflected until setup runs again.
            MyDataGridViewPrinter = New DataGridViewPrinter(Me.dgvInfo, MyPrintDocument, True, True, _mName, New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            ' The footer reads the account and currency text straight from the filter dialog.
            MyDataGridViewPrinter.BottomInfo = "账户名称：" & mflt.cbAcct.Text.Trim & "   币别：" & mflt.txtCuy.Text.Trim & "   "
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' Returning True from DrawDataGridView sets HasMorePages, which makes the document
            ' raise PrintPage again for the next page.
            If MyDataGridViewPrinter.DrawDataGridView(ev.Graphics) Then
                ev.HasMorePages = True
                Return
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    '窗体
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is turned into a hide; closes from shutdown or code go through
        ' normally.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' Any error in re-maximizing is skipped so moving the window never raises.
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        ' The flag is set when the form is hidden, so the first move after it is shown again
        ' re-maximizes the window once and then clears the flag.
        If blnChangeState = False Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False

    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Marks a hide so the next LocationChanged restores the maximized state.
        If Me.Visible = False Then
            blnChangeState = True
        End If
    End Sub

End Class
