' Builds a cash or bank journal ledger for one account from the filter form `mflt` and shows it in
' `dgvInfo`, then handles the toolbar commands that change its entries. `LoadJourInfo` reads the
' filter into the form fields `acctID`, `JourType`, `fDate` and `tCurrency`, and loads the
' account's stored balance figures. It adds an opening row through `FirstRow`, then walks the
' journal entries in date order, keeping a running balance and inserting day, month and year total
' rows built by `ReRow`. The add, edit and delete handlers reuse `acctID` and `JourType` from the
' last load and read the hidden `FID` column of the selected grid rows. A successful delete calls
' `LoadJourInfo` again to rebuild the grid.
Imports CommonClass

Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form

#Region "导入数据"
    ''' <summary>
    ''' 加载现金日记账、银行存款日记账数据
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadJourInfo()
        ' Any `Exit Sub` inside this Try still runs the Finally block, so the wait cursor set next
        ' is always reset, including on the early exits.
        Try
            Me.Cursor = Cursors.WaitCursor
            ' `loadVoucherInfo` runs before the filter check, so it runs even when `mflt` is
            ' Nothing and nothing else is loaded.
            Call loadVoucherInfo()
            If mflt Is Nothing Then Exit Sub
            acctID = mflt.cbAcct.SelectedValue
            ' `fDate` packs the range as "start|end|mode". Period mode stores only year and month,
            ' so each bound becomes day 1 of its month, and the end is widened later.
            If mflt.rbPeroid.Checked Then
                fDate = mflt.dptBeg.Value.ToString("yyyy-MM") + "|" + mflt.dptEnd.Value.ToString("yyyy-MM") + "|Peroid"
            Else
                fDate = mflt.dtpDateBeg.Value.ToString("yyyy-MM-dd") + "|" + mflt.dtpDateEnd.Value.ToString("yyyy-MM-dd") + "|Currency"
            End If
            ' `tCurrency` picks the amount columns shown at the end: 2 shows both sets, 0 shows
            ' only original currency, and 1 shows only base currency.
            If mflt.rbAll.Checked Then '显示所有  
                tCurrency = 2
            Else
                If mflt.rbOrgCurrnecy.Checked Then '原币  
                    tCurrency = 0
                Else
                    tCurrency = 1
                End If
            End If
            JourType = mflt.mAType
            ' Only journal types 0 (cash) and 1 (bank) are handled. Any other value leaves the
            ' grid holding whatever it showed before.
            If JourType < 0 Or JourType > 1 Then Exit Sub
            Dim xRow As DataRow = Nothing
            ' The column names here must match the aliases in the detail query and the names used
            ' by `FirstRow`, `ReRow` and the edit and delete handlers, which read the hidden `FID`
            ' column.
            Dim hDt As New DataTable
            hDt.Columns.Add("日期", Type.GetType("System.DateTime"))
            hDt.Columns.Add("出纳编号")
            hDt.Columns.Add("对方科目")
            hDt.Columns.Add("凭证号")
            hDt.Columns.Add("结算方式")
            hDt.Columns.Add("结算号")
            hDt.Columns.Add("摘要")
            hDt.Columns.Add("币别")
            hDt.Columns.Add("借方金额(原币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("贷方金额(原币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("借方金额(本币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("贷方金额(本币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("方向")
            hDt.Columns.Add("余额(原币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("余额(本币)", Type.GetType("System.Decimal"))
            hDt.Columns.Add("汇率")
            hDt.Columns.Add("部门")
            hDt.Columns.Add("职员")
            hDt.Columns.Add("核算项目")
            hDt.Columns.Add("往来单位")
            hDt.Columns.Add("过账人")
            hDt.Columns.Add("制单人")
            hDt.Columns.Add("附件张数")
            hDt.Columns.Add("FID")
            hDt.Columns.Add("勾对")
            hDt.Columns.Add("结账")
            ' `dayCb` is the running balance shown on every row. The lDayall*, mayall* and yall*
            ' pairs collect debit and credit totals for the current day, month and year.
            Dim SqlStr As String = ""
            Dim dt As DataTable = Nothing
            Dim tAcctType As Integer = 0
            Dim dayCb As Double = 0
            Dim ObjAccum As Double = 0
            Dim ddbal As Double = 0
            Dim dayDb As Double = 0
            Dim dPeroid As Double = 0
            Dim tCurName As String = ""
            Dim tExchange As Double = 0
            Dim tDTList As Date = Nothing
            Dim tdateA As Date = Nothing
            Dim PeroidBal As Double = 0
            Dim BalanceDay As Double = 0
            Dim lDaydb As Double = 0
            Dim lDayCd As Double = 0
            Dim lDayallDb As Double = 0
            Dim mayallDb As Double = 0
            Dim yallDb As Double = 0
            Dim lDayallCb As Double = 0
            Dim mayallCb As Double = 0
            Dim yallCb As Double = 0
            Dim sBeg As Date = Nothing
            Dim dEnd As Date = Nothing
            Dim di As String = ""
            Dim _Yr As Boolean = False
            Dim _Mo As Boolean = False
            Dim _Do As Boolean = False
            Dim mYList As Date = Nothing
            Dim [cdate] As String = ""
            Dim DayDbFilter As Double = 0
            Dim DayCdFilter As Double = 0
            Dim tAcctName As String = ""

            _mAddInfo = ""

            ' Reads the account's name, currency, stored balance and the two stored accumulators.
            ' The exchange rate read here is used only for the opening row, because each entry row
            ' later supplies its own rate.
            SqlStr = "Select FAcctName,FCurrency,FAcctType,FDayBalance,FBankBalance," + _
                    "FDayDbAccumulate,FDayCbAccumulate,FExchange from S_CNAcct a left join " + _
                    "S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=" & acctID & ""

            dt = ModCommon.SelectRecord(SqlStr).Tables(0)
            ' If no account row comes back, the name label is left unchanged and the balance and
            ' accumulators all start from zero.
            If dt IsNot Nothing Then
                If dt.Rows.Count > 0 Then
                    '账户名称 
                    tCurName = Nes(dt.Rows(0)("FCurrency"))
                    Dim labAddInfo As String = ""
                    tAcctName = "账户名称：" & Nes(dt.Rows(0)("FAcctName"))
                    labAddInfo &= tAcctName
                    _mAddInfo = _mAddInfo & tAcctName & "          "
                    labAddInfo &= vbCrLf
                    tAcctName = "币别：" & tCurName
                    labAddInfo &= tAcctName
                    _mAddInfo = _mAddInfo & tAcctName & "          "
                    Call AddLabInfo(labAddInfo)
                    tAcctType = vNes(dt.Rows(0)("FAcctType"))
                    ' `FDayBalance` seeds the running balance. `FDayDbAccumulate` and
                    ' `FDayCbAccumulate` seed the debit and credit figures shown on the opening
                    ' row.
                    dayCb = vNes(dt.Rows(0)("FDayBalance"))
                    ObjAccum = vNes(dt.Rows(0)("FDayDbAccumulate"))
                    ddbal = vNes(dt.Rows(0)("FDayCbAccumulate"))

                    PeroidBal = ObjAccum
                    BalanceDay = ddbal
                    tExchange = vNes(dt.Rows(0)("FExchange"))
                End If
            End If
            If fDate.Trim <> "" Then
                sBeg = System.Convert.ToDateTime(fDate.Split("|")(0))
                dEnd = System.Convert.ToDateTime(fDate.Split("|")(1))
                di = Nes(fDate.Split("|")(2))
                ' Moves the period end from day 1 to the last day of its month. For example, a
                ' 30-day month's day 1 plus 29 gives day 30, so the whole final month is included.
                If di = "Peroid" Then
                    dEnd = dEnd.AddDays(DateTime.DaysInMonth(dEnd.Year, dEnd.Month) - 1)
                End If
            End If
            ' Gives one debit and credit total per date, sorted ascending, so row 0 holds the
            ' account's earliest entry date.
            SqlStr = "Select AddDate,Sum(DebitMoney) as allDbMoney,Sum(CreditMoney) as allCdMoney from S_CNJournal where JouranalType=" & _
                      JourType & " And FAcctID=" & acctID & " Group by AddDate order by AddDate asc"
            Dim accumDt As DataTable = ModCommon.SelectRecord(SqlStr).Tables(0)
            If accumDt Is Nothing Then
                Exit Sub
            End If
            ' With no entries at all, the opening row shows just the stored account figures.
            If accumDt.Rows.Count > 0 Then '期初数 
                Dim tmR As Date
                [cdate] = Nes(accumDt.Rows(0)("AddDate"))
                ' If the earliest date is empty, no opening row is added at all.
                If [cdate] <> "" Then
                    tmR = Convert.ToDateTime([cdate])
                    mYList = tmR.ToString("yyyy-MM-dd")
                    ' When nothing is dated before the range start, the stored figures are the
                    ' opening balance, labelled "期初余额".
                    If mYList >= sBeg Then
                        FirstRow(hDt, PeroidBal, BalanceDay, dayCb, True, tExchange)
                    Else
                        ' Otherwise the daily totals dated before the start are summed into the
                        ' accumulators, and their net effect moves the balance. For example, with
                        ' a stored balance of 100, accumulators of 10 and 0, and earlier debits of
                        ' 50 and credits of 20, the balance becomes 100 + (60 − 20) = 140, and the
                        ' row is labelled "上期结转".
                        accumDt = getDrReturnDt(accumDt.Select("AddDate<'" & sBeg & "'"), accumDt)
                        PeroidBal += vNes(accumDt.Compute("SUM(allDbMoney)", "true"))
                        BalanceDay += vNes(accumDt.Compute("SUM(allCdMoney)", "true"))
                        dayCb += PeroidBal - BalanceDay
                        FirstRow(hDt, PeroidBal, BalanceDay, dayCb, False, tExchange)
                    End If
                End If
            Else
                FirstRow(hDt, PeroidBal, BalanceDay, dayCb, True, tExchange)
            End If
            ' The aliases match the grid column names. Sorting by date and then cashier number
            ' keeps each day's, month's and year's entries next to each other, which the break
            ' checks below rely on.
            SqlStr = "Select FID,FIdentify,IsPost,AddDate as 日期,CashierNum as 出纳编号,Opposite as 对方科目,VoucherNum as " & _
                     "凭证号,Settlement as 结算方式,SettlementNum as 结算号,Summary as 摘要,DebitMoney as 借方金额,CreditMoney as" & _
                     " 贷方金额,Exchange as 汇率,DepartMent as 部门,Personnel as 职员,CheckProject as 核算项目,BType as 往来单位,PostUser" & _
                     " as 过账人,BulidUser as 制单人,FFjzs as 附件张数  from S_CNJournal where JouranalType=" & _
                     JourType & " And FAcctID=" & acctID & " order by AddDate,CashierNum"
            dt = ModCommon.SelectRecord(SqlStr).Tables(0)
            If dt Is Nothing Then
                Exit Sub
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                tDTList = CDate(Nes(dt.Rows(i)("日期")))
                ' Entries outside the range are skipped entirely: they add no row, do not move the
                ' balance and trigger no total row. Entries before the start were already folded
                ' into the opening balance.
                If (di = "Peroid" Or di = "Currency") AndAlso (tDTList < sBeg Or tDTList > dEnd) Then '日期区间  
                    GoTo _End
                End If
                ' The flags are cleared for every processed entry, so after the loop they reflect
                ' only whether the last processed entry emitted a total row.
                _Yr = False
                _Mo = False
                _Do = False
                xRow = hDt.NewRow
                xRow("日期") = tDTList
                xRow("出纳编号") = Nes(dt.Rows(i)("出纳编号"))
                xRow("对方科目") = Nes(dt.Rows(i)("对方科目"))
                xRow("凭证号") = Nes(dt.Rows(i)("凭证号"))
                xRow("结算方式") = Nes(dt.Rows(i)("结算方式"))
                xRow("结算号") = Nes(dt.Rows(i)("结算号"))
                xRow("摘要") = Nes(dt.Rows(i)("摘要"))
                xRow("币别") = tCurName
                lDaydb = vNes(dt.Rows(i)("借方金额"))
                lDayCd = vNes(dt.Rows(i)("贷方金额"))
                ' Each entry's own rate converts its amounts and balance into base currency, and
                ' the same rate is later passed to the total rows that follow it.
                tExchange = vNes(dt.Rows(i)("汇率"))
                xRow("借方金额(原币)") = lDaydb
                xRow("贷方金额(原币)") = lDayCd
                xRow("借方金额(本币)") = lDaydb * tExchange
                xRow("贷方金额(本币)") = lDayCd * tExchange
                ' Debit raises and credit lowers the balance. A negative result is shown as its
                ' absolute value with direction 贷. For example, a balance of 130 followed by a
                ' credit of 200 gives −70, shown as 贷 70.
                dayCb += lDaydb - lDayCd
                If dayCb < 0 Then
                    xRow("方向") = "贷"
                    xRow("余额(原币)") = Math.Abs(dayCb)
                    xRow("余额(本币)") = Math.Abs(dayCb) * tExchange
                Else
                    xRow("方向") = "借"
                    xRow("余额(原币)") = dayCb
                    xRow("余额(本币)") = dayCb * tExchange
                End If
                xRow("汇率") = Nes(dt.Rows(i)("汇率"))
                xRow("部门") = Nes(dt.Rows(i)("部门"))
                xRow("职员") = Nes(dt.Rows(i)("职员"))
                xRow("核算项目") = Nes(dt.Rows(i)("核算项目"))
                xRow("往来单位") = Nes(dt.Rows(i)("往来单位"))
                xRow("过账人") = Nes(dt.Rows(i)("过账人"))
                xRow("制单人") = Nes(dt.Rows(i)("制单人"))
                xRow("附件张数") = Nes(dt.Rows(i)("附件张数"))
                xRow("FID") = Nes(dt.Rows(i)("FID"))
                ' The reconciled and posted flags are copied into hidden columns alongside `FID`,
                ' which is what the edit and delete handlers look up.
                xRow("勾对") = vNes(dt.Rows(i)("FIdentify"))
                xRow("结账") = vNes(dt.Rows(i)("IsPost"))
                hDt.Rows.Add(xRow)
                lDayallDb += lDaydb
                lDayallCb += lDayCd
                mayallDb += lDaydb
                mayallCb += lDayCd
                yallDb += lDaydb
                yallCb += lDayCd
                ' A break is detected by comparing this entry with the next one. The last entry
                ' has no next entry, so its totals are added after the loop instead.
                Dim j0 As Integer = i
                If j0 <> dt.Rows.Count - 1 Then
                    tdateA = Convert.ToDateTime(dt.Rows(i + 1)("日期"))
                    ' When the day changes, a day total is emitted and the day sums are reset. The
                    ' month and year checks that follow can also fire for the same entry, so the
                    ' total rows appear in day, month, year order.
                    If tDTList.ToString("yyyy-MM-dd") <> tdateA.ToString("yyyy-MM-dd") Then '本日小计  
                        _Do = True
                        xRow = ReRow(hDt, "本日合计", lDayallDb, lDayallCb, dayCb, tExchange)
                        If xRow IsNot Nothing Then
                            hDt.Rows.Add(xRow)
                        End If
                        lDayallDb = 0
                        lDayallCb = 0
                    End If
                    If tDTList.ToString("yyyy-MM") <> tdateA.ToString("yyyy-MM") Then  '本月小计  
                        _Mo = True
                        xRow = ReRow(hDt, "本月合计", mayallDb, mayallCb, dayCb, tExchange)
                        If xRow IsNot Nothing Then
                            hDt.Rows.Add(xRow)
                        End If
                        mayallDb = 0
                        mayallCb = 0
                    End If
                    ' A year change also folds the year's debits and credits into the accumulators
                    ' before the year sums are reset.
                    If tDTList.ToString("yyyy") <> tdateA.ToString("yyyy") Then  '本年累计  
                        _Yr = True
                        PeroidBal += yallDb
                        BalanceDay += yallCb
                        xRow = ReRow(hDt, "本年累计", yallDb, yallCb, dayCb, tExchange)
                        If xRow IsNot Nothing Then
                            hDt.Rows.Add(xRow)
                        End If
                        yallDb = 0
                        yallCb = 0
                    End If
                End If
_End:
            Next
            ' Closes the last day, month and year that were not closed inside the loop. For
            ' example, if every entry falls on one date, no break ever fires, and all three total
            ' rows are added here.
            If _Do = False Then
                xRow = ReRow(hDt, "本日合计", lDayallDb, lDayallCb, dayCb, tExchange)
                If xRow IsNot Nothing Then
                    hDt.Rows.Add(xRow)
                End If
            End If
            If _Mo = False Then
                xRow = ReRow(hDt, "本月合计", mayallDb, mayallCb, dayCb, tExchange)
                If xRow IsNot Nothing Then
                    hDt.Rows.Add(xRow)
                End If
            End If
            If _Yr = False Then
                xRow = ReRow(hDt, "本年累计", yallDb, yallCb, dayCb, tExchange)
                If xRow IsNot Nothing Then
                    hDt.Rows.Add(xRow)
                End If
            End If
            PeroidBal += yallDb
            BalanceDay += yallCb

            lDayallDb = 0
            lDayallCb = 0
            mayallDb = 0
            mayallCb = 0
            yallDb = 0
            yallCb = 0
            ' Binding the grid to the table lets the column settings below address columns by the
            ' table's names.
            Me.dgvInfo.DataSource = hDt
            Call FormatMoneyColumn(hDt)
            ' `FID` and the two flag columns stay in the table but are hidden, because edit and
            ' delete read `FID` from the grid rows.
            Me.dgvInfo.Columns("FID").Visible = False
            Me.dgvInfo.Columns("勾对").Visible = False
            Me.dgvInfo.Columns("结账").Visible = False
            Call DataGridViewNoSort()
            ' In modes 0 and 1 only one set of amount columns is hidden. Mode 2 explicitly shows
            ' both sets, so switching back to "all" restores them.
            If tCurrency = 0 Then
                Me.dgvInfo.Columns("借方金额(本币)").Visible = False
                Me.dgvInfo.Columns("贷方金额(本币)").Visible = False
                Me.dgvInfo.Columns("余额(本币)").Visible = False
            ElseIf tCurrency = 1 Then '本位币   
                Me.dgvInfo.Columns("借方金额(原币)").Visible = False
                Me.dgvInfo.Columns("贷方金额(原币)").Visible = False
                Me.dgvInfo.Columns("余额(原币)").Visible = False
            ElseIf tCurrency = 2 Then '所有  
                Me.dgvInfo.Columns("借方金额(本币)").Visible = True
                Me.dgvInfo.Columns("贷方金额(本币)").Visible = True
                Me.dgvInfo.Columns("余额(本币)").Visible = True
                Me.dgvInfo.Columns("借方金额(原币)").Visible = True
                Me.dgvInfo.Columns("贷方金额(原币)").Visible = True
                Me.dgvInfo.Columns("余额(原币)").Visible = True
            End If
            Me.dgvInfo.Columns("借方金额(本币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("贷方金额(本币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("余额(本币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("借方金额(原币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("贷方金额(原币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("余额(原币)").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("借方金额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("贷方金额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("余额(本币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("借方金额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("贷方金额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("余额(原币)").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Only journal types 0 and 1 reach this point, because of the range check near the
            ' start.
            If JourType = 0 Then
                Me.Text = "现金日记账"
            ElseIf JourType = 1 Then
                Me.Text = "银行存款日记账"
            End If
            Cursor = Cursors.Default
            Call LoadColumnLoc()
            SaveColumLoc()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' 增加期初行
    ''' </summary>
    ''' <param name="_hdt">数据源</param>
    ''' <param name="_dayDb">借额</param>
    ''' <param name="_dayCb">贷额</param>
    ''' <param name="_bal">结余额</param>
    ''' <param name="_IsFirst">是否第一次期初</param>
    ''' <param name="_exchange">汇率</param>
    ''' <returns>返回行</returns>
    ''' <remarks></remarks>
    Private Function FirstRow(ByVal _hdt As DataTable, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, _
                            ByVal _IsFirst As Boolean, ByVal _exchange As Double) As DataRow
        ' Appends the opening or brought-forward row to the table and returns it. On any exception
        ' it returns Nothing, and the row may not have been added; the caller ignores the result.
        Try
            Dim tRow As DataRow = _hdt.NewRow
            ' `_IsFirst` chooses between an opening balance ("期初余额") and a balance carried from
            ' entries before the range ("上期结转").
            If _IsFirst Then
                tRow("摘要") = "期初余额"
            Else
                tRow("摘要") = "上期结转"
            End If
            ' Zero amounts leave their cells empty, not 0. The formatted text is converted by the
            ' DataTable into the Decimal column type.
            If _dayDb <> 0 Then
                tRow("借方金额(原币)") = Format(_dayDb, idsCurFmt)
            End If
            ' Only original-currency debit and credit are filled here, while the balance is filled
            ' in both currencies.
            If _dayCb <> 0 Then
                tRow("贷方金额(原币)") = Format(_dayCb, idsCurFmt)
            End If
            ' Uses the same direction rule as entry rows: a negative balance shows as 贷 with its
            ' absolute value, and anything else shows as 借.
            If _bal < 0 Then
                tRow("方向") = "贷"
                tRow("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
                tRow("余额(本币)") = Format(Math.Abs(_bal) * _exchange, idsCurFmt)
            Else
                tRow("方向") = "借"
                tRow("余额(原币)") = Format(_bal, idsCurFmt)
                tRow("余额(本币)") = Format(_bal * _exchange, idsCurFmt)
            End If
            _hdt.Rows.Add(tRow)
            FirstRow = tRow
        Catch ex As Exception
            FirstRow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' 插入行
    ''' </summary>
    ''' <param name="_hdt">数据源</param>
    ''' <param name="_summary">摘要</param>
    ''' <param name="_dayDb">借方金额</param>
    ''' <param name="_dayCb">贷方金额</param>
    ''' <param name="_bal">结余额</param>
    ''' <param name="_exchange">汇率</param>
    ''' <returns>返回行</returns>
    ''' <remarks></remarks>
    Private Function ReRow(ByVal _hdt As DataTable, ByVal _summary As String, ByVal _dayDb As Double, ByVal _dayCb As Double, _
                            ByVal _bal As Double, ByVal _exchange As Double) As DataRow
        ' Builds a day, month or year total row without adding it, so the caller adds it only when
        ' the result is not Nothing, which happens on an exception.
        Try
            Dim tRow As DataRow = _hdt.NewRow
            tRow("摘要") = _summary
            ' Zero totals leave both the original and base-currency cells empty. A day with only
            ' credits, for example, shows a blank debit.
            If _dayDb <> 0 Then
                tRow("借方金额(原币)") = Format(_dayDb, idsCurFmt)
                tRow("借方金额(本币)") = Format(_dayDb * _exchange, idsCurFmt)
            End If
            If _dayCb <> 0 Then
                tRow("贷方金额(原币)") = Format(_dayCb, idsCurFmt)
                tRow("贷方金额(本币)") = Format(_dayCb * _exchange, idsCurFmt)
            End If
            ' The balance passed in is the running balance at the break, so a total row repeats
            ' the balance of the entry just before it.
            If _bal < 0 Then
                tRow("方向") = "贷"
                tRow("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
                tRow("余额(本币)") = Format(Math.Abs(_bal) * _exchange, idsCurFmt)
            Else
                tRow("方向") = "借"
                tRow("余额(原币)") = Format(_bal, idsCurFmt)
                tRow("余额(本币)") = Format(_bal * _exchange, idsCurFmt)
            End If
            ReRow = tRow
        Catch ex As Exception
            ReRow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' 添加账户信息
    ''' </summary>
    ''' <param name="_Name"></param>
    ''' <remarks></remarks>
    Private Sub AddLabInfo(ByVal _Name As String)
        ' Replaces the account-info label on `pbImage` each time, so repeated loads do not stack
        ' labels.
        Try
            Dim oldLab As Label = labAcctInfo
            labAcctInfo = New Label
            With labAcctInfo
                ' Clearing `pbImage`'s controls removes every child it holds, not only the old
                ' label.
                pbImage.Controls.Clear()
                If oldLab IsNot Nothing Then
                    Dim oldFont As Font = oldLab.Font
                    oldLab.Dispose()
                    ' The old label's font is released unless it is the shared default font, since
                    ' a font created for it in an earlier call is not released by disposing the
                    ' label.
                    If oldFont IsNot Control.DefaultFont Then oldFont.Dispose()
                End If
                pbImage.Controls.Add(labAcctInfo)
                .TextAlign = ContentAlignment.MiddleLeft
                .Dock = DockStyle.Right
                .Text = _Name
                .Width = 550
                .BackColor = Color.Transparent
                ' A new font is made on every call and is released on the next call by the
                ' disposal step above.
                .Font = New Font("宋体", 12)
                .ForeColor = Color.Black
            End With
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "菜单"
    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            ' A manager, or a user allowed to add journal entries, may continue. Anyone else gets
            ' `MsgInfo` and nothing opens.
            If (Managers() OrElse cnDayNoteAdd()) = False Then Call MsgInfo() : Exit Sub
            ' A frozen account stops the action without a message here.
            If GetIsFreeze(acctID) = True Then Exit Sub
            ' The dialog receives this form through `mCNJournal`, together with the account and
            ' journal type from the last load.
            Dim flt As New FrmCNJournalAdd
            flt.mAcctID = acctID
            flt.mJouranalType = JourType
            flt.mCNJournal = Me
            flt.ShowDialog()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            ' Uses the same manager-or-permission gate as adding, but with the edit permission.
            If (Managers() OrElse cnDayNoteEdit()) = False Then Call MsgInfo() : Exit Sub
            If GetIsFreeze(acctID) = True Then Exit Sub
            Dim _AcctID As String = ""
            Dim _TypeName As String = ""
            ' Rows are scanned in index order, and the first selected row with a non-empty `FID`
            ' is edited. Total and opening rows have no `FID`, so they are passed over, and only
            ' one entry is ever opened.
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                If Me.dgvInfo.Rows(i).Selected = True Then
                    _AcctID = Nes(Me.dgvInfo.Rows(i).Cells("FID").Value)
                    If _AcctID <> "" Then
                        ' A posted entry is checked first, then a reconciled one. Either one shows
                        ' its message and stops the edit.
                        If GetIsPost(_AcctID) = True Then
                            MessageBox.Show("此账项已结账,无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If GetIsIdentify(_AcctID) = True Then
                            MessageBox.Show("此账项已达账,无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        Dim flt As New FrmCNJournalAdd
                        If JourType = 0 Then
                            _TypeName = "现金"
                        Else
                            _TypeName = "银行"
                        End If
                        flt.Text = "修改-" & _TypeName & flt.Text
                        ' The continue option is hidden in edit mode, and `JourID` tells the
                        ' dialog which entry to load.
                        flt.cbContine.Visible = False
                        flt.IsEdit = True
                        flt.mAcctID = acctID
                        flt.JourID = _AcctID
                        flt.mJouranalType = JourType
                        flt.mCNJournal = Me
                        flt.ShowDialog()
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            ' Uses the same manager-or-permission gate, but with the delete permission.
            If (Managers() OrElse cnDayNoteDel()) = False Then Call MsgInfo() : Exit Sub
            If GetIsFreeze(acctID) = True Then Exit Sub
            Dim _AcctID As String = ""
            Dim _SqlList As New Collection
            ' One posted or reconciled row anywhere in the selection cancels the whole delete
            ' before the confirmation, so nothing is removed.
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                If Me.dgvInfo.Rows(i).Selected = True Then
                    _AcctID = Nes(Me.dgvInfo.Rows(i).Cells("FID").Value)
                    If _AcctID <> "" Then
                        If GetIsPost(_AcctID) = True Then
                            MessageBox.Show("此账项已结账,无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If GetIsIdentify(_AcctID) = True Then
                            MessageBox.Show("此账项已达账,无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' `CInt` throws on a non-numeric `FID`, and the Catch only logs it. Total
                        ' rows never reach this line because their `FID` is empty.
                        _SqlList.Add("Delete from S_CNJournal where FID=" & CInt(_AcctID) & "", Nothing)
                    End If
                End If
            Next
            ' The confirmation appears only if at least one real entry was selected, so selecting
            ' only total rows does nothing.
            If _SqlList.Count > 0 Then
                If MessageBox.Show("是否确定删除选中的日记账？", "信息提示", _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    ' All collected statements run in one `ExecuteNonQuerys` call on `oOlecon`. A
                    ' negative result is reported as a failure, and the grid is not reloaded.
                    If ModCommon.ExecuteNonQuerys(_SqlList, oOlecon) < 0 Then
                        MessageBox.Show("删除日记账失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' After a successful delete, the ledger is rebuilt so the balances and total
                    ' rows are recomputed without the removed entries.
                    Call LoadJourInfo()
                End If
            End If

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Try
            ' Double-clicking opens the same edit flow, which acts on the selected rows and not on
            ' the clicked cell in `e`.
            Call tsEdit_Click(sender, e)
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

End Class
