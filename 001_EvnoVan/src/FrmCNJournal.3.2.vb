' Builds and shows the cash or bank journal for one account. LoadJourInfo reads the filter form's
' account, date range and currency mode, and queries the account header and its journal entries.
' It then fills a DataTable with an opening or carried-forward row, the entries with a running
' balance, day, month and year subtotal rows, and a grand total. FirstRow and ReRow build those
' summary rows: FirstRow adds its row to the table itself, while ReRow returns the row for the
' caller to add. The toolbar handlers open FrmCNJournalAdd after permission, freeze, posted and
' reconciled checks, passing the acctID and JourType that LoadJourInfo sets.
Imports ADODB
Imports System.Data
Imports CommonClass.ModCommon
Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form

#Region "变量"
#End Region

#Region "函数"
    ''' <summary>
    ''' Rebuilds the whole grid on each call. The result comes from two queries: per-day sums give
    ''' the opening balance, and entry rows give the detail lines and the running balance
    ''' NmDayBalance.
    ''' </summary>
    Public Sub LoadJourInfo()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim mDt As DataTable
            Dim NmDayBalance As Double
            Dim IsOldMonInit, IsOldMonSame, isOldYearSame As Boolean
            Dim allDayDb, allDayCb As Double
            Dim dBeg As Date
            Dim dEnd As Date
            Dim _dayDb, _dayCb, _CbBalance, _dbBalance, _CYbank, _BYBank As Double

            Dim FDateType As String   'Peroid  Currency 区分按期间还是日期
            Dim FAcctName As String
            Dim fcurrency As String
            Dim FDayDbAccumulate As Double
            Dim FDayCbAccumulate As Double
            Dim FExchange As Double
            Dim sql As String
            '----借贷方
            Dim dbMoney As Double
            Dim cdMoney As Double
            Dim FAcctType As Integer
            Dim rowDate As Date
            Dim NextfDate As Date
            Dim fDefultBeg As Date
            Dim FfDate As String
            loadVoucherInfo()

            ' Exit Sub inside the Try still runs the Finally block, so the wait cursor is reset
            ' even on this early return.
            If mflt Is Nothing Then Exit Sub

            acctID = mflt.cbAcct.SelectedValue
            '按期间
            If mflt.rbPeroid.Checked Then
                ' fDate is packed as "start|end|kind" and split again below. Period mode keeps
                ' only the year and month, so both ends parse as the first day of their month.
                fDate = mflt.dptBeg.Value.ToString("yyyy-MM") & "|" & mflt.dptEnd.Value.ToString("yyyy-MM") & "|" & "Peroid"
            Else
                fDate = mflt.dtpDateBeg.Value.ToString("yyyy-MM-dd") & "|" & mflt.dtpDateEnd.Value.ToString("yyyy-MM-dd") & "|" & "Currency"
            End If
            ' tCurrency is read at the end to choose which money columns stay visible: 0 keeps
            ' only original currency, 1 keeps only base currency, and 2 shows both.
            If mflt.rbAll.Checked Then
                tCurrency = 2 '全币种
            ElseIf mflt.rbOrgCurrnecy.Checked Then
                tCurrency = 0
            Else
                tCurrency = 1
            End If
            JourType = mflt.mAType
            ' JourType also sets the window title and the cash or bank wording in the edit dialog,
            ' so only 0 and 1 are accepted.
            If JourType < 0 Or JourType > 1 Then Exit Sub '类型只有0和1 否则视为脏数据 不显示
            Dim row As DataRow = Nothing
            Dim dt As New DataTable
            ' The money and balance columns are typed Decimal. Summary rows later assign Format
            ' strings to them, which the DataTable converts on assignment.
            dt.Columns.Add("日期", Type.GetType("System.DateTime"))
            dt.Columns.Add("出纳编号")
            dt.Columns.Add("对方科目")
            dt.Columns.Add("凭证号")
            dt.Columns.Add("结算方式")
            dt.Columns.Add("结算号")
            dt.Columns.Add("摘要")
            dt.Columns.Add("币别")
            dt.Columns.Add("借方金额(原币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("贷方金额(原币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("借方金额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("贷方金额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("方向")
            dt.Columns.Add("余额(原币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("余额(本币)", Type.GetType("System.Decimal"))
            dt.Columns.Add("汇率")
            dt.Columns.Add("部门")
            dt.Columns.Add("职员")
            dt.Columns.Add("核算项目")
            dt.Columns.Add("往来单位")
            dt.Columns.Add("过账人")
            dt.Columns.Add("制单人")
            dt.Columns.Add("附件张数")
            dt.Columns.Add("FID")
            dt.Columns.Add("勾对")
            dt.Columns.Add("结账")
            '----------1-------------
            sql = ""
            mDt = Nothing
            FAcctType = 0
            NmDayBalance = 0
            FDayDbAccumulate = 0
            FDayCbAccumulate = 0
            fcurrency = ""
            FExchange = 0
            rowDate = Nothing
            NextfDate = Nothing
            _CbBalance = 0
            _dbBalance = 0
            dbMoney = 0
            cdMoney = 0
            _CYbank = 0
            _dayDb = 0
            allDayDb = 0
            _BYBank = 0
            _dayCb = 0
            allDayCb = 0
            dBeg = Nothing
            dEnd = Nothing
            FDateType = ""
            isOldYearSame = False
            IsOldMonSame = False
            IsOldMonInit = False
            fDefultBeg = Nothing
            FfDate = ""
            FAcctName = ""
            _mAddInfo = "" '添加的信息
            ' Reads the account's currency, stored opening balance, stored debit and credit
            ' accumulates and default rate. The account id is concatenated straight into the SQL
            ' text.
            sql = "Select FAcctName,FCurrency,FAcctType,FDayBalance,FBankBalance,FDayDbAccumulate,FDayCbAccumulate,FExchange from S_CNAcct a" & " left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=" & acctID & ""
            mDt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            ' If the account row is missing, the balance, accumulates and rate all stay 0 and no
            ' caption label is added.
            If Not mDt Is Nothing AndAlso mDt.Rows.Count > 0 Then
                fcurrency = Nes(mDt.Rows(0)("FCurrency"))
                Dim drAddInfo As String
                drAddInfo = ""
                FAcctName = "账户名称：" & Nes(mDt.Rows(0)("FAcctName"))
                ' _mAddInfo collects the caption on one line with wide spacing. drAddInfo puts the
                ' name and the currency on two lines for the label.
                drAddInfo = FAcctName : _mAddInfo += FAcctName & "          "
                drAddInfo += vbCrLf
                FAcctName = "币别：" & fcurrency : drAddInfo += FAcctName : _mAddInfo += FAcctName & "          "
                AddLabInfo(drAddInfo)
                FAcctType = CInt(vNes(mDt.Rows(0)("FAcctType")))
                NmDayBalance = vNes(mDt.Rows(0)("FDayBalance"))
                FDayDbAccumulate = vNes(mDt.Rows(0)("FDayDbAccumulate"))
                FDayCbAccumulate = vNes(mDt.Rows(0)("FDayCbAccumulate"))
                FExchange = vNes(mDt.Rows(0)("FExchange"))

            End If

            If fDate.Trim <> "" Then
                dBeg = Convert.ToDateTime(fDate.Split("|")(0))
                dEnd = Convert.ToDateTime(fDate.Split("|")(1))
                FDateType = Nes(fDate.Split("|")(2))
                ' A period end parsed as day 1 is moved to the last day of its month. For a 30-day
                ' month this is day 1 plus 29 days, which gives day 30.
                If FDateType = "Peroid" Then
                    dEnd = dEnd.AddDays(DateTime.DaysInMonth(dEnd.Year, dEnd.Month) - 1)
                End If
            End If

            ' Sums every entry of this account and type per day over all dates, in ascending date
            ' order, so the first row is the earliest entry date. It is used only to decide the
            ' opening row.
            sql = "Select AddDate,Sum(DebitMoney) as allDbMoney,Sum(CreditMoney) as allCdMoney from S_CNJournal where " & _
            "JouranalType=" & JourType & " And FAcctID=" & acctID & "" & _
            " Group by AddDate order by AddDate asc"

            mDt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            If mDt Is Nothing Then Exit Sub
            If mDt.Rows.Count > 0 Then
                FfDate = Nes(mDt.Rows(0)("AddDate"))
                If FfDate <> "" Then
                    fDefultBeg = Convert.ToDateTime(FfDate).ToString("yyyy-MM-dd")
                    ' If the earliest entry is on or after the range start, nothing precedes the
                    ' range and the stored balance is the opening balance. Otherwise the earlier
                    ' days are carried forward.
                    If fDefultBeg >= dBeg Then  '第一行出期初 按期初计算
                        FirstRow(dt, _CbBalance, _dbBalance, NmDayBalance, True, FExchange)
                    Else '大于
                        ' Keeps only the days before dBeg. Despite their names, _CbBalance
                        ' collects debits and _dbBalance collects credits. Example: a stored
                        ' balance of 100, with earlier debits of 50 and credits of 20, gives a
                        ' carried balance of 130 on a 上期结转 row showing 50 and 20.
                        mDt = Fun.getDrReturnDt(mDt.Select("AddDate<'" & dBeg & "'"), mDt)
                        _CbBalance += vNes(mDt.Compute("SUM(allDbMoney)", "true"))
                        _dbBalance += vNes(mDt.Compute("SUM(allCdMoney)", "true"))
                        NmDayBalance += _CbBalance - _dbBalance
                        FirstRow(dt, _CbBalance, _dbBalance, NmDayBalance, False, FExchange) '否则 上期结转
                    End If
                End If
            Else
                ' An account with no entries still gets an opening row that shows only its stored
                ' balance.
                FirstRow(dt, _CbBalance, _dbBalance, NmDayBalance, True, FExchange)
            End If
            '--------------------------------------------------2-------------------------
            sql = "Select FID,FIdentify,IsPost,AddDate as 日期,CashierNum as 出纳编号,Opposite as 对方科目,VoucherNum as 凭证号,Settlement as 结算方式,SettlementNum as 结算号," & _
            "Summary as 摘要,DebitMoney as 借方金额,CreditMoney as 贷方金额,Exchange as 汇率,DepartMent as 部门," & _
            "Personnel as 职员,CheckProject as 核算项目,BType as 往来单位,PostUser as 过账人,BulidUser as 制单人," & _
            "FFjzs as 附件张数  from S_CNJournal where JouranalType=" & JourType & " And FAcctID=" & acctID & " order by AddDate,CashierNum"
            ' Ordering by date and cashier number makes rows of the same day adjacent. The day,
            ' month and year breaks below depend on that, because each row is compared only with
            ' the next one.
            mDt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            If mDt Is Nothing Then Exit Sub
            For i As Integer = 0 To mDt.Rows.Count - 1
                rowDate = Fun.Nes(mDt.Rows(i)("日期"))
                '按日期
                If FDateType = "Peroid" Or FDateType = "Currency" Then
                    ' Rows before dBeg are skipped because their amounts are already in
                    ' NmDayBalance from the carry-forward step. Rows after dEnd are dropped.
                    If rowDate < dBeg Or rowDate > dEnd Then Continue For  '不相符
                End If
                ' The flags are cleared for every row in range, so after the loop they describe
                ' only the last row that was shown.
                IsOldMonInit = False
                IsOldMonSame = False
                isOldYearSame = False

                row = dt.NewRow()
                row("日期") = rowDate
                row("出纳编号") = Nes(mDt.Rows(i)("出纳编号"))
                row("对方科目") = Nes(mDt.Rows(i)("对方科目"))
                row("凭证号") = Nes(mDt.Rows(i)("凭证号"))
                row("结算方式") = Nes(mDt.Rows(i)("结算方式"))
                row("结算号") = Nes(mDt.Rows(i)("结算号"))
                row("摘要") = Nes(mDt.Rows(i)("摘要"))
                row("币别") = fcurrency
                dbMoney = vNes(mDt.Rows(i)("借方金额")) '借方金额(原币) dbMoney 
                cdMoney = vNes(mDt.Rows(i)("贷方金额")) '贷方金额(原币)cdMoney 
                FExchange = vNes(mDt.Rows(i)("汇率"))
                row("借方金额(原币)") = dbMoney
                row("贷方金额(原币)") = cdMoney
                ' Base-currency amounts use this row's own rate. FExchange keeps the last
                ' processed rate, which every later subtotal and the grand total reuse.
                row("借方金额(本币)") = dbMoney * FExchange
                row("贷方金额(本币)") = cdMoney * FExchange
                NmDayBalance += dbMoney - cdMoney

                ' A negative balance is shown as its absolute value with direction 贷. For example,
                ' a balance of -30 shows 贷 30, and any other balance shows 借.
                If NmDayBalance < 0 Then '余额(原币)
                    row("方向") = "贷"
                    row("余额(原币)") = Math.Abs(NmDayBalance)
                    row("余额(本币)") = Math.Abs(NmDayBalance) * FExchange
                Else
                    row("方向") = "借"
                    row("余额(原币)") = NmDayBalance
                    row("余额(本币)") = NmDayBalance * FExchange
                End If

                '-------Add----------
                row("汇率") = Nes(mDt.Rows(i)("汇率"))
                row("部门") = Nes(mDt.Rows(i)("部门"))
                row("职员") = Nes(mDt.Rows(i)("职员"))
                row("核算项目") = Nes(mDt.Rows(i)("核算项目"))
                row("往来单位") = Nes(mDt.Rows(i)("往来单位"))
                row("过账人") = Nes(mDt.Rows(i)("过账人"))
                row("制单人") = Nes(mDt.Rows(i)("制单人"))
                row("附件张数") = Nes(mDt.Rows(i)("附件张数"))
                row("FID") = Nes(mDt.Rows(i)("FID"))
                row("勾对") = vNes(mDt.Rows(i)("FIdentify"))
                row("结账") = vNes(mDt.Rows(i)("IsPost"))
                dt.Rows.Add(row)

                ' There are three pairs of accumulators: _CYbank and _BYBank hold the day, _dayDb
                ' and _dayCb hold the month, and allDayDb and allDayCb hold the year. Each pair is
                ' reset when its period closes.
                _CYbank += dbMoney
                _BYBank += cdMoney
                _dayDb = _dayDb + dbMoney
                _dayCb = _dayCb + cdMoney
                allDayDb = allDayDb + dbMoney
                allDayCb = allDayCb + cdMoney

                Select Case i

                    ' The last fetched row has no next row to compare with, so its totals are
                    ' written after the loop.
                    Case mDt.Rows.Count - 1 '最后一行  

                    Case Else '其他
                        ' The comparison uses the next fetched row even when that row lies outside
                        ' the range. A later date beyond dEnd still closes the last day, month or
                        ' year in range.
                        NextfDate = Convert.ToDateTime(mDt.Rows(i + 1)("日期")) '下一行
                        '日不同加
                        If rowDate.ToString("yyyy-MM-dd") <> NextfDate.ToString("yyyy-MM-dd") Then
                            IsOldMonInit = True
                            row = ReRow(dt, "本日合计", _CYbank, _BYBank, NmDayBalance, FExchange)
                            If Not row Is Nothing Then dt.Rows.Add(row)
                            _CYbank = 0
                            _BYBank = 0
                        End If
                        '月不同加
                        If rowDate.ToString("yyyy-MM") <> NextfDate.ToString("yyyy-MM") Then
                            IsOldMonSame = True
                            row = ReRow(dt, "本月合计", _dayDb, _dayCb, NmDayBalance, FExchange)
                            If Not row Is Nothing Then dt.Rows.Add(row)
                            _dayDb = 0
                            _dayCb = 0
                        End If

                        '年不同加
                        If rowDate.ToString("yyyy") <> NextfDate.ToString("yyyy") Then

                            isOldYearSame = True
                            ' A year break folds the year's totals into the running debit and
                            ' credit totals used for the grand total, then restarts the year
                            ' count.
                            _CbBalance = _CbBalance + allDayDb
                            _dbBalance = _dbBalance + allDayCb
                            row = ReRow(dt, "本年累计", allDayDb, allDayCb, NmDayBalance, FExchange)
                            If Not row Is Nothing Then dt.Rows.Add(row)
                            allDayDb = 0
                            allDayCb = 0
                        End If
                End Select
            Next
            ' A period that was not closed inside the loop gets its subtotal here. If no row is in
            ' range, all three subtotal rows still appear, showing only the balance.
            If IsOldMonInit = False Then
                row = ReRow(dt, "本日合计", _CYbank, _BYBank, NmDayBalance, FExchange)
                If Not row Is Nothing Then dt.Rows.Add(row)
            End If
            If IsOldMonSame = False Then
                row = ReRow(dt, "本月合计", _dayDb, _dayCb, NmDayBalance, FExchange)
                If Not row Is Nothing Then dt.Rows.Add(row)
            End If
            If isOldYearSame = False Then
                row = ReRow(dt, "本年累计", allDayDb, allDayCb, NmDayBalance, FExchange)
                If Not row Is Nothing Then dt.Rows.Add(row)
            End If
            ' Folds the final year's totals in, so _CbBalance and _dbBalance hold the
            ' carried-forward sums plus every displayed entry.
            _CbBalance = _CbBalance + allDayDb
            _dbBalance = _dbBalance + allDayCb
            _CYbank = 0
            _BYBank = 0
            _dayDb = 0
            _dayCb = 0
            allDayDb = 0
            allDayCb = 0

            row = dt.NewRow()
            row("摘要") = "合 计"
            If NmDayBalance < 0 Then '余额(原币)
                row("方向") = "贷"
                row("余额(原币)") = Format(Math.Abs(NmDayBalance), idsCurFmt)
                row("余额(本币)") = Format(Math.Abs(NmDayBalance) * FExchange, idsCurFmt)
            Else
                row("方向") = "借"
                row("余额(原币)") = Format(NmDayBalance, idsCurFmt)
                row("余额(本币)") = Format(NmDayBalance * FExchange, idsCurFmt)
            End If

            ' The grand-total amounts add the account's stored accumulates to the computed totals.
            ' The balance column does not include them.
            row("借方金额(原币)") = Format(_CbBalance + FDayDbAccumulate, idsCurFmt)
            row("贷方金额(原币)") = Format(_dbBalance + FDayCbAccumulate, idsCurFmt)
            row("借方金额(本币)") = Format((_CbBalance + FDayDbAccumulate) * FExchange, idsCurFmt)
            row("贷方金额(本币)") = Format((_dbBalance + FDayCbAccumulate) * FExchange, idsCurFmt)
            dt.Rows.Add(row)
            ' Column visibility and formats can only be set after binding, because the grid
            ' creates its columns from the table.
            dgvInfo.DataSource = dt
            FormatMoneyColumn(dt)
            ' FID, 勾对 and 结账 stay bound for tsEdit_Click to read but are hidden from view.
            dgvInfo.Columns("FID").Visible = False
            dgvInfo.Columns("勾对").Visible = False
            dgvInfo.Columns("结账").Visible = False
            DataGridViewNoSort()
            If tCurrency = 0 Then
                '原
                dgvInfo.Columns("借方金额(本币)").Visible = False
                dgvInfo.Columns("贷方金额(本币)").Visible = False
                dgvInfo.Columns("余额(本币)").Visible = False
            ElseIf tCurrency = 1 Then
                '本
                dgvInfo.Columns("借方金额(原币)").Visible = False
                dgvInfo.Columns("贷方金额(原币)").Visible = False
                dgvInfo.Columns("余额(原币)").Visible = False
            ElseIf tCurrency = 2 Then
                '所有
                dgvInfo.Columns("借方金额(本币)").Visible = True
                dgvInfo.Columns("贷方金额(本币)").Visible = True
                dgvInfo.Columns("余额(本币)").Visible = True
                dgvInfo.Columns("借方金额(原币)").Visible = True
                dgvInfo.Columns("贷方金额(原币)").Visible = True
                dgvInfo.Columns("余额(原币)").Visible = True
            End If
            dgvInfo.Columns("借方金额(本币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("贷方金额(本币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("余额(本币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("借方金额(原币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("贷方金额(原币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("余额(原币)").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("借方金额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("贷方金额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("余额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("借方金额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("贷方金额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("余额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If JourType = 0 Then
                Me.Text = "现金日记账"
            ElseIf JourType = 1 Then
                Me.Text = "银行存款日记账"
            End If
            Me.Cursor = Cursors.Default
            ' The saved column layout is applied first and then written back, so the header
            ' positions persist across reloads.
            LoadColumnLoc()
            Call SaveColumLoc() '保存表头的信息
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Builds the first summary row, labelled 期初余额 when _IsFirst is set and 上期结转 otherwise, and
    ''' adds it to _hdt itself. Amounts of 0 are left blank, and only the original-currency debit
    ''' and credit are filled. On any error it returns Nothing and adds no row.
    ''' </summary>
    Private Function FirstRow(ByVal _hdt As DataTable, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, ByVal _IsFirst As Boolean, ByVal _exchange As Double) As DataRow
        Try
            Dim _row As DataRow = _hdt.NewRow '合计行
            If _IsFirst Then
                _row("摘要") = "期初余额"
            Else
                _row("摘要") = "上期结转"
            End If
            If _dayDb <> 0 Then
                _row("借方金额(原币)") = Format(_dayDb, idsCurFmt)
            End If
            If _dayCb <> 0 Then
                _row("贷方金额(原币)") = Format(_dayCb, idsCurFmt)
            End If
            If _bal < 0 Then '余额(原币)
                _row("方向") = "贷" '（余、借、贷）
                _row("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
                _row("余额(本币)") = Format(Math.Abs(_bal) * _exchange, idsCurFmt)
            Else
                _row("方向") = "借"
                _row("余额(原币)") = Format(_bal, idsCurFmt)
                _row("余额(本币)") = Format(_bal * _exchange, idsCurFmt)
            End If
            _hdt.Rows.Add(_row)
            Return _row
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds a subtotal row with the given label but does not add it, and returns Nothing on
    ''' error, so callers test the result before adding it. Zero amounts stay blank, and both
    ''' currencies are filled from _exchange.
    ''' </summary>
    Private Function ReRow(ByVal _hdt As DataTable, ByVal _summary As String, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, ByVal _exchange As Double) As DataRow
        Try
            Dim _row As DataRow = _hdt.NewRow '合计行
            _row("摘要") = _summary
            If _dayDb <> 0 Then
                _row("借方金额(原币)") = Format(_dayDb, idsCurFmt)
                _row("借方金额(本币)") = Format(_dayDb * _exchange, idsCurFmt)
            End If
            If _dayCb <> 0 Then
                _row("贷方金额(原币)") = Format(_dayCb, idsCurFmt)
                _row("贷方金额(本币)") = Format(_dayCb * _exchange, idsCurFmt)
            End If
            If _bal < 0 Then '余额(原币)
                _row("方向") = "贷" '（余、借、贷）
                _row("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
                _row("余额(本币)") = Format(Math.Abs(_bal) * _exchange, idsCurFmt)
            Else
                _row("方向") = "借"
                _row("余额(原币)") = Format(_bal, idsCurFmt)
                _row("余额(本币)") = Format(_bal * _exchange, idsCurFmt)
            End If
            Return _row
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Replaces whatever is inside pbImage with one new right-docked label that shows _Name.
    ''' </summary>
    Private Sub AddLabInfo(ByVal _Name As String)
        Try
            labAcctInfo = New Label
            With labAcctInfo
                ' The children are copied to an array before Clear, because Clear detaches them
                ' without disposing them. The array lets each one be disposed afterwards.
                Dim oldLabs As Control() = New Control(pbImage.Controls.Count - 1) {}
                pbImage.Controls.CopyTo(oldLabs, 0)
                pbImage.Controls.Clear()
                For Each oldLab As Control In oldLabs
                    ' Each label gets its own Font below, so a font other than the shared default
                    ' is disposed together with its label.
                    If oldLab.Font IsNot Control.DefaultFont Then oldLab.Font.Dispose()
                    oldLab.Dispose()
                Next
                pbImage.Controls.Add(labAcctInfo)
                .TextAlign = ContentAlignment.MiddleLeft
                .Dock = DockStyle.Right
                .Text = _Name
                .Width = 550
                .BackColor = Color.Transparent
                .Font = New System.Drawing.Font("宋体", 12)
                .ForeColor = Color.Black
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "事件方法"
    Private Sub tsClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only managers or users with the add right may proceed, and a frozen account returns
    ''' silently. The dialog is modal and receives this form as mCNJournal.
    ''' </summary>
    Private Sub tsAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            If Not Managers() AndAlso Not cnDayNoteAdd() Then
                MsgInfo()
                Exit Sub
            End If
            '冻结禁止操作
            If GetIsFreeze(acctID) Then Exit Sub
            Dim frmAdd As New FrmCNJournalAdd
            frmAdd.mAcctID = Me.acctID
            frmAdd.mJouranalType = JourType
            frmAdd.mCNJournal = Me
            frmAdd.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the edit dialog for the first selected row that has an FID. Summary rows have no FID
    ''' and are passed over, and nothing happens if no entry row is selected.
    ''' </summary>
    Private Sub tsEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            If Not Managers() AndAlso Not cnDayNoteEdit() Then
                MsgInfo()
                Exit Sub
            End If
            '冻结禁止操作
            If GetIsFreeze(acctID) Then Exit Sub
            Dim _id As String = ""
            Dim _strType As String = ""
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected = True Then
                    _id = Nes(dgvInfo.Rows(i).Cells("FID").Value)
                    If _id <> "" Then
                        ' Posted entries and reconciled entries are both refused with a message
                        ' before the dialog opens.
                        If GetIsPost(_id) Then
                            MessageBox.Show("此账项已结账,无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If GetIsIdentify(_id) Then
                            MessageBox.Show("此账项已达账,无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub

                        End If

                        Dim frmAdd As New FrmCNJournalAdd
                        If JourType = 0 Then
                            _strType = "现金"
                        Else
                            _strType = "银行"
                        End If
                        frmAdd.Text = "修改-" & _strType & frmAdd.Text
                        ' In edit mode IsEdit and JourID identify the entry, and cbContine is
                        ' hidden.
                        frmAdd.cbContine.Visible = False
                        frmAdd.IsEdit = True
                        frmAdd.mAcctID = acctID
                        frmAdd.JourID = _id
                        frmAdd.mJouranalType = JourType
                        frmAdd.mCNJournal = Me
                        frmAdd.ShowDialog()
                        ' Only one entry is edited per click, even when several rows are selected.
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

#End Region

End Class
