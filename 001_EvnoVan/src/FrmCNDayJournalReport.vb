''' <summary>
''' Builds a cash or bank journal summary for one account from the filter form held in mflt, and
''' prints, previews or exports it. loadInfo reads the chooser and loads the account's starting
''' balance and rate. It writes a first row for the amounts before the start date, then walks the
''' journal rows in date order, keeping a running balance and emitting 本日合计, 本期合计 and 本年累计 rows at
''' each change of day, month and year, and ends with a 合 计 row bound to dgvInfo. Load, the refresh
''' button and an OK from the filter dialog all rerun loadInfo. SetupThePrinting must run before
''' MyPrintDocument.Print so that Printdocument_PrintPage has a DataGridViewPrinter to draw, and a
''' user close only hides the form so the instance and its chooser are reused.
''' </summary>
Public Class FrmCNDayJournalReport
    ''' <summary>
    ''' Created anew by each SetupThePrinting call and drawn page by page in
    ''' Printdocument_PrintPage; it stays Nothing until the first setup.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    ''' <summary>
    ''' One document is reused for every print; its PrintPage handler is attached once, in the Load
    ''' handler.
    ''' </summary>
    Private MyPrintDocument As Printing.PrintDocument = New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Filter form that supplies the account, dates, mode and journal type; loadInfo, the filter
    ''' button and the print footer all read it.
    ''' </summary>
    Friend mflt As FrmCNDayJournalReportChoose

#Region "定义属性"
    ''' <summary>
    ''' Account key placed straight into the SQL in loadInfo; it is -1 until the chooser supplies
    ''' one.
    ''' </summary>
    Private _FAcctID As Integer = -1
    Public Property FAcctID() As Integer
        Get
            Return _FAcctID
        End Get
        Set(ByVal Value As Integer)
            _FAcctID = Value
        End Set
    End Property

    Private _FCurrencyID As Integer = -1
    Public Property FCurrencyID() As Integer
        Get
            Return _FCurrencyID
        End Get
        Set(ByVal Value As Integer)
            _FCurrencyID = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds begin|end|mode, where mode is Peroid (month values) or Currency (day values); loadInfo
    ''' builds it and splits it back on the bar.
    ''' </summary>
    Private _fDate As String = ""
    Public Property fDate() As String
        Get
            Return _fDate
        End Get
        Set(ByVal Value As String)
            _fDate = Value
        End Set
    End Property

    Private _IsDebit As Boolean = False
    Public Property IsDebit() As Boolean
        Get
            Return _IsDebit
        End Get
        Set(ByVal Value As Boolean)
            _IsDebit = Value
        End Set
    End Property

    ''' <summary>
    ''' Matched against JouranalType in both journal queries; 0 titles the report as cash and 1 as
    ''' bank, while the print titles treat anything but 0 as bank.
    ''' </summary>
    Private _jourType As Integer = 0
    Public Property JourType() As Integer
        Get
            Return _jourType
        End Get
        Set(ByVal Value As Integer)
            _jourType = Value
        End Set
    End Property

    ''' <summary>
    ''' Print title, rebuilt from JourType by the preview and print paths.
    ''' </summary>
    Private _mName As String = ""
#End Region

    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The main window may not exist yet, and then the menu is left as it is.
        If Fun._Main Is Nothing Then Exit Sub
        Fun._Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub FrmCNDayJournalReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is filled before the handler is hooked, since the handler is needed only once
        ' printing starts.
        Me.loadInfo()
        AddHandler MyPrintDocument.PrintPage, AddressOf Me.Printdocument_PrintPage
    End Sub

    Sub loadInfo()
        Try
            ' Without a chooser nothing is built, and the grid keeps its previous content.
            If mflt Is Nothing Then Exit Sub
            FAcctID = mflt.cbAcct.SelectedValue

            ' Direction rows show 借 for a non-negative balance when this is False and the opposite
            ' otherwise. It is set on every load, before any row is built.
            IsDebit = False
            ' Period mode keeps only the year and month, so each end parses below as day 1 of its
            ' month.
            If mflt.rbPeroid.Checked Then
                fDate = mflt.dptBeg.Value.ToString("yyyy-MM") & "|" & mflt.dptEnd.Value.ToString("yyyy-MM") & "|Peroid"
            Else
                fDate = mflt.dtpDateBeg.Value.ToString("yyyy-MM-dd") & "|" & mflt.dtpDateEnd.Value.ToString("yyyy-MM-dd") & "|Currency"
            End If

            JourType = mflt.mAType
            ' A JourType other than 0 or 1 leaves the caption unchanged.
            If JourType = 1 Then
                Me.Text = "银行存款统计报表"
            ElseIf JourType = 0 Then
                Me.Text = "现金统计报表"
            End If

            Dim allExchange As Double = 0
            Dim rowDate As Date
            Dim nextDate As Date
            ' Running totals for the final 合 计 row: they start with the amounts before the start
            ' date and take each year's sums as a 本年累计 row closes that year.
            Dim allDbJourCDMOney As Double = 0
            Dim allCbJourCDMOney As Double = 0
            Dim journalDebitMoney As Double = 0
            Dim journalCreditMoney As Double = 0
            ' Day, month and year accumulators; each pair is zeroed right after its subtotal row
            ' is written.
            Dim dayDbJourDBMoney As Double = 0
            Dim peroidDbJourDBMoney As Double = 0
            Dim yearDbJourMoney As Double = 0
            Dim dayCbJourDBMoney As Double = 0
            Dim peroidCbJourDBMoney As Double = 0
            Dim yearCbJourMoney As Double = 0
            Dim dateBeg As Date
            Dim dateEnd As Date
            Dim accountCurrency As String = ""
            Dim dateYear As Boolean = False
            Dim datePeroid As Boolean = False
            Dim dateDay As Boolean = False
            Dim datePeroidFirst As Date
            Dim journalDdate As String = ""
            Dim allOriginalDecbitMoney As Double = 0
            Dim allOriginalCreditMoney As Double = 0
            Dim acctBalance As Double = 0
            Dim acctDayDb As Double = 0
            Dim acctDayCb As Double = 0
            Dim newRow As DataRow = Nothing
            Dim queryString As String = ""
            Dim resultData As DataTable = Nothing
            ' Amount and balance columns are Decimal so that FormatMoneyColumn can style them;
            ' each (本币) column holds the matching (原币) value times the exchange rate.
            Dim mdt As DataTable = New DataTable
            mdt.Columns.Add("日期")
            mdt.Columns.Add("摘要")
            mdt.Columns.Add("借方金额(原币)", Type.GetType("System.Decimal"))
            mdt.Columns.Add("贷方金额(原币)", Type.GetType("System.Decimal"))
            mdt.Columns.Add("借方金额(本币)", Type.GetType("System.Decimal"))
            mdt.Columns.Add("贷方金额(本币)", Type.GetType("System.Decimal"))
            mdt.Columns.Add("方向")
            mdt.Columns.Add("余额(原币)", Type.GetType("System.Decimal"))
            mdt.Columns.Add("余额(本币)", Type.GetType("System.Decimal"))
            ''
            If fDate.Trim <> "" Then
                dateBeg = Convert.ToDateTime(fDate.Split("|"c)(0))
                dateEnd = Convert.ToDateTime(fDate.Split("|"c)(1))
                accountCurrency = Fun.Nes(fDate.Split("|"c)(2)) '取是期间查询还是从币别开始到结束

                If accountCurrency = "Peroid" Then
                    ' Moves the end from the first to the last day of its month. For a leap-year
                    ' February, day 1 plus 29 - 1 days gives day 29, so journal rows late in the
                    ' end month are kept.
                    dateEnd = dateEnd.AddDays(System.DateTime.DaysInMonth(dateEnd.Year, dateEnd.Month) - 1)
                End If
            End If
            ''
            queryString = "Select FAcctName,FCurrency,FAcctType,FDayBalance,FBankBalance,FDayDbAccumulate,FDayCbAccumulate,FExchange from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=" & FAcctID & ""
            ' FDayBalance seeds the running balance, FDayDbAccumulate and FDayCbAccumulate are
            ' added only to the final totals, and FExchange is the rate until a journal row
            ' replaces it; with no matching account all four stay zero.
            resultData = CommonClass.ModCommon.SelectRecord(queryString, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)

            If Not resultData Is Nothing AndAlso resultData.Rows.Count > 0 Then
                acctBalance = Fun.vNes(resultData.Rows(0).Item("FDayBalance"))
                acctDayDb = Fun.vNes(resultData.Rows(0).Item("FDayDbAccumulate"))

                acctDayCb = Fun.vNes(resultData.Rows(0).Item("FDayCbAccumulate"))
                allExchange = Fun.vNes(resultData.Rows(0).Item("FExchange"))
            End If

            '取开始日期之前的借贷发生额，作为期初余额或上期结转
            queryString = "Select AddDate,Sum(DebitMoney) as allDbMoney,Sum(CreditMoney) as allCdMoney from S_CNJournal where FAcctID=" & FAcctID & " And JouranalType=" & JourType & " And AddDate<#" & Fun.Nes(dateBeg.ToString("yyyy-MM-dd")) & "# Group by AddDate order by AddDate asc"
            resultData = CommonClass.ModCommon.SelectRecord(queryString, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)


            ' Leaving here keeps the grid bound to the table from the previous run.
            If resultData Is Nothing Then
                Exit Sub
            End If

            '==============首行
            If resultData.Rows.Count > 0 Then
                ' Rows come in ascending order, so row 0 is the earliest of the earlier days.
                journalDdate = Fun.Nes(resultData.Rows(0).Item("AddDate"))

                If journalDdate <> "" Then
                    datePeroidFirst = Convert.ToDateTime(journalDdate).ToString("yyyy-MM-dd")

                    ' When that earliest day is not before the start, only the account balance is
                    ' shown as 期初余额; otherwise every earlier day is added in.
                    If datePeroidFirst >= dateBeg Then
                        ' FirstRow adds its row to mdt itself, unlike ReRow, so its return value
                        ' is not needed here.
                        FirstRow(mdt, IsDebit, allDbJourCDMOney, allCbJourCDMOney, acctBalance, True, allExchange)
                    Else
                        ' Compute sums across all grouped days. For example, earlier debits of 100
                        ' and credits of 40 add 60 to the balance and put 100 and 40 on the 上期结转
                        ' row and into the final totals.
                        allDbJourCDMOney = allDbJourCDMOney + Fun.vNes(resultData.Compute("SUM(allDbMoney)", "true"))
                        allCbJourCDMOney = allCbJourCDMOney + Fun.vNes(resultData.Compute("SUM(allCdMoney)", "true"))
                        acctBalance += allDbJourCDMOney - allCbJourCDMOney

                        FirstRow(mdt, IsDebit, allDbJourCDMOney, allCbJourCDMOney, acctBalance, False, allExchange)

                    End If
                End If
            Else
                ' With no journal before the start, the opening row carries the account balance
                ' alone.
                FirstRow(mdt, IsDebit, allDbJourCDMOney, allCbJourCDMOney, acctBalance, True, allExchange)
            End If

            '==============取指定科目的所有日记账
            queryString = "Select FID,FIdentify,IsPost,AddDate as 日期,CashierNum as 出纳编号,Opposite as 对方科目,VoucherNum as 凭证号,Settlement as 结算方式,SettlementNum as 结算号,Summary as 摘要,DebitMoney as 借方金额,CreditMoney as 贷方金额,Exchange as 汇率,DepartMent as 部门,Personnel as 职员,CheckProject as 核算项目,BType as 往来单位,PostUser as 过账人,BulidUser as 制单人 from S_CNJournal where JouranalType=" & JourType & " And FAcctID=" & FAcctID & " order by AddDate"
            resultData = CommonClass.ModCommon.SelectRecord(queryString, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)

            If resultData Is Nothing Then Exit Sub

            For i As Integer = 0 To resultData.Rows.Count - 1
                ' rowDate is set before the range test, so after the loop it holds the date of the
                ' last row read, whether in range or not.
                rowDate = CDate(Fun.Nes(resultData.Rows(i).Item("日期")))

                ' Rows outside the range are skipped entirely and change no balance, total or
                ' rate.
                If (accountCurrency = "Peroid" Or accountCurrency = "Currency") AndAlso (rowDate < dateBeg Or rowDate > dateEnd) Then Continue For


                ' These flags record whether the current row closed a day, month or year; after
                ' the loop they show which subtotals the last included row already wrote.
                dateYear = False
                datePeroid = False
                dateDay = False

                journalDebitMoney = Fun.vNes(resultData.Rows(i).Item("借方金额"))
                journalCreditMoney = Fun.vNes(resultData.Rows(i).Item("贷方金额"))
                ' Each included row replaces the rate, so every later subtotal and the final row
                ' use the rate of the latest included row.
                allExchange = Fun.vNes(resultData.Rows(i).Item("汇率"))
                ' The balance is debit minus credit, carried on from the opening amount.
                acctBalance += journalDebitMoney - journalCreditMoney
                dayDbJourDBMoney += journalDebitMoney
                dayCbJourDBMoney += journalCreditMoney
                peroidDbJourDBMoney += journalDebitMoney
                peroidCbJourDBMoney += journalCreditMoney
                yearDbJourMoney += journalDebitMoney
                yearCbJourMoney += journalCreditMoney

                Select Case i
                    ' The last row of the whole result closes its day, month and year
                    ' unconditionally.
                    Case resultData.Rows.Count - 1
                        dateDay = True
                        newRow = ReRow(mdt, "本日合计", dayDbJourDBMoney, dayCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM-dd"))
                        If Not newRow Is Nothing Then mdt.Rows.Add(newRow)

                        dayDbJourDBMoney = 0
                        dayCbJourDBMoney = 0
                        datePeroid = True

                        newRow = ReRow(mdt, "本期合计", peroidDbJourDBMoney, peroidCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM"))
                        If Not newRow Is Nothing Then mdt.Rows.Add(newRow)

                        peroidDbJourDBMoney = 0
                        peroidCbJourDBMoney = 0
                        dateYear = True

                        ' Year sums are folded into the grand totals before they are zeroed, so
                        ' the final 合 计 includes them once.
                        allDbJourCDMOney += yearDbJourMoney
                        allCbJourCDMOney += yearCbJourMoney

                        newRow = ReRow(mdt, "本年累计", yearDbJourMoney, yearCbJourMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy"))
                        If Not newRow Is Nothing Then mdt.Rows.Add(newRow)
                        yearDbJourMoney = 0
                        yearCbJourMoney = 0
                    Case Else
                        ' Boundaries are found by comparing with the next fetched row, which may
                        ' be one the range test will skip.
                        nextDate = Convert.ToDateTime(resultData.Rows(i + 1).Item("日期"))

                        ' A change of day, month and year each triggers its own row, so a year
                        ' change writes all three. For example, rows on the last day of one year
                        ' and the first day of the next give 本日合计, 本期合计 and 本年累计 in that order.
                        If rowDate.ToString("yyyy-MM-dd") <> nextDate.ToString("yyyy-MM-dd") Then
                            dateDay = True
                            newRow = ReRow(mdt, "本日合计", dayDbJourDBMoney, dayCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM-dd"))
                            If Not newRow Is Nothing Then mdt.Rows.Add(newRow)

                            dayDbJourDBMoney = 0
                            dayCbJourDBMoney = 0
                        End If

                        If rowDate.ToString("yyyy-MM") <> nextDate.ToString("yyyy-MM") Then
                            datePeroid = True
                            newRow = ReRow(mdt, "本期合计", peroidDbJourDBMoney, peroidCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM"))

                            If Not newRow Is Nothing Then mdt.Rows.Add(newRow)
                            peroidDbJourDBMoney = 0
                            peroidCbJourDBMoney = 0

                        End If

                        If rowDate.ToString("yyyy") <> nextDate.ToString("yyyy") Then
                            dateYear = True
                            allDbJourCDMOney += yearDbJourMoney
                            allCbJourCDMOney += yearCbJourMoney

                            newRow = ReRow(mdt, "本年累计", yearDbJourMoney, yearCbJourMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy"))
                            If Not newRow Is Nothing Then mdt.Rows.Add(newRow)

                            yearDbJourMoney = 0
                            yearCbJourMoney = 0
                        End If
                End Select
            Next


            ' Runs only when the last included row closed some group, and adds the ones it did not
            ' close. For example, in Currency mode ending mid-month, a later out-of-range row in
            ' the same month closes only the day, so the month and year rows are added here; if no
            ' row was included, no subtotal rows appear.
            If dateDay Or datePeroid Or dateYear Then


                If Not dateDay Then
                    newRow = ReRow(mdt, "本日合计", dayDbJourDBMoney, dayCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM-dd"))
                    If Not newRow Is Nothing Then mdt.Rows.Add(newRow)
                End If

                If Not datePeroid Then
                    newRow = ReRow(mdt, "本期合计", peroidDbJourDBMoney, peroidCbJourDBMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy-MM"))
                    If Not newRow Is Nothing Then mdt.Rows.Add(newRow)
                End If

                If Not dateYear Then
                    newRow = ReRow(mdt, "本年累计", yearDbJourMoney, yearCbJourMoney, acctBalance, _IsDebit, allExchange, rowDate.ToString("yyyy"))
                    If Not newRow Is Nothing Then mdt.Rows.Add(newRow)
                End If
            End If

            ''合计
            allDbJourCDMOney += yearDbJourMoney
            allCbJourCDMOney += yearCbJourMoney

            dayDbJourDBMoney = 0
            dayCbJourDBMoney = 0
            peroidDbJourDBMoney = 0
            peroidCbJourDBMoney = 0

            yearDbJourMoney = 0
            yearCbJourMoney = 0

            newRow = mdt.NewRow
            newRow.Item("摘要") = "合 计"

            If _IsDebit = (acctBalance < 0) Then
                newRow.Item("方向") = "借"
            Else
                newRow.Item("方向") = "贷"
            End If

            ' The grand debit and credit are the carried and in-range amounts plus the account's
            ' stored accumulators; the (本币) figures use the last rate held in allExchange.
            newRow.Item("借方金额(原币)") = Format(Math.Abs(allDbJourCDMOney + acctDayDb), idsCurFmt)
            newRow.Item("贷方金额(原币)") = Format(Math.Abs(allCbJourCDMOney + acctDayCb), idsCurFmt)
            newRow.Item("借方金额(本币)") = Format(Math.Abs((allDbJourCDMOney + acctDayDb) * allExchange), idsCurFmt)
            newRow.Item("贷方金额(本币)") = Format(Math.Abs((allCbJourCDMOney + acctDayCb) * allExchange), idsCurFmt)
            newRow.Item("余额(原币)") = Format(Math.Abs(acctBalance), idsCurFmt)
            newRow.Item("余额(本币)") = Format(Math.Abs(acctBalance * allExchange), idsCurFmt)
            mdt.Rows.Add(newRow)

            ' Binding creates the grid columns that FormatMoneyColumn looks up by name, so it must
            ' come first. Sorting is then disabled, because reordering would separate subtotal
            ' rows from their group.
            Me.dgvInfo.DataSource = mdt
            FormatMoneyColumn(mdt)
            DataGridViewNoSort()
        Catch ex As Exception
            ' Errors are logged and shown under the code CN00120; rows built before the failure
            ' are not bound.
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' 格式化数值
    ''' </summary>
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        Try
            ' Only the Decimal columns from loadInfo get the two-decimal, right-aligned style; an
            ' exception ends the loop silently and leaves the remaining columns unformatted.
            For i As Integer = 0 To _dt.Columns.Count - 1
                If _dt.Columns(i).DataType.Equals(Type.GetType("System.Decimal")) Then
                    Me.dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                    Me.dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a subtotal row but does not add it; callers add it only when it is not Nothing, which
    ''' is what a thrown error returns. A zero debit or credit leaves those cells empty, and
    ''' balances are shown unsigned, with the sign carried by 方向. For example, _dayDb of 200 at a
    ''' rate of 6.5 fills 200 and 1300.
    ''' </summary>
    Private Function ReRow(ByVal _hdt As DataTable, ByVal _summary As String, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, ByVal _direct As Boolean, ByVal _exchange As Double, Optional ByVal _fdate As String = "") As DataRow
        Try
            Dim newRow As DataRow
            newRow = _hdt.NewRow
            If _fdate <> "" Then newRow.Item("日期") = _fdate
            newRow.Item("摘要") = _summary

            If _dayDb <> 0 Then
                newRow.Item("借方金额(原币)") = Format(Math.Abs(_dayDb), idsCurFmt)
                newRow.Item("借方金额(本币)") = Format(Math.Abs(_dayDb * _exchange), idsCurFmt)
            End If

            If _dayCb <> 0 Then
                newRow.Item("贷方金额(原币)") = Format(Math.Abs(_dayCb), idsCurFmt)
                newRow.Item("贷方金额(本币)") = Format(Math.Abs(_dayCb * _exchange), idsCurFmt)
            End If

            ' One comparison gives 借 when the flag equals the balance being negative: with the
            ' flag True, a balance of -50 shows 借 and 50.
            If _direct = (_bal < 0) Then
                newRow.Item("方向") = "借"
            Else
                newRow.Item("方向") = "贷"
            End If

            newRow.Item("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
            newRow.Item("余额(本币)") = Format(Math.Abs(_bal * _exchange), idsCurFmt)
            Return newRow
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the opening or brought-forward row and adds it to _hdt itself, with _IsFirst picking
    ''' the label. It fills only the (原币) debit and credit and no date, but it fills both balances.
    ''' </summary>
    Private Function FirstRow(ByVal _hdt As DataTable, ByVal _direct As Boolean, ByVal _dayDb As Double, ByVal _dayCb As Double, ByVal _bal As Double, ByVal _IsFirst As Boolean, ByVal _exchange As Double) As DataRow
        Try
            Dim newRow As DataRow = _hdt.NewRow

            If _IsFirst Then
                newRow.Item("摘要") = "期初余额"
            Else
                newRow.Item("摘要") = "上期结转"
            End If

            If _dayDb <> 0 Then newRow.Item("借方金额(原币)") = Format(Math.Abs(_dayDb), idsCurFmt)
            If _dayCb <> 0 Then newRow.Item("贷方金额(原币)") = Format(Math.Abs(_dayCb), idsCurFmt)
            If _direct = (_bal < 0) Then
                newRow.Item("方向") = "借"
            Else
                newRow.Item("方向") = "贷"
            End If

            newRow.Item("余额(原币)") = Format(Math.Abs(_bal), idsCurFmt)
            newRow.Item("余额(本币)") = Format(Math.Abs(_bal * _exchange), idsCurFmt)

            _hdt.Rows.Add(newRow)
            Return newRow
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        ' Rebuilds the report from the chooser's current values.
        loadInfo()
    End Sub
    Private Sub tsClose_Click(sender As System.Object, e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 设置不排序
    ''' </summary>
    Private Sub DataGridViewNoSort()
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                Me.dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            Dim jounralType As String = ""

            ' The preview title follows JourType in the same way as SetupThePrinting.
            If JourType = 0 Then
                jounralType = "现金"
            Else
                jounralType = "银行"
            End If
            _mName = jounralType & "日记账统计报表"

            If Fun.CheckPrinter = False Then Exit Sub
            Dim p As New VBprinter.DGVprint
            p.MainTitle = _mName
            p.AutoFormat = True
            p.ZoomToPaperWidth = True
            p.AutoResizeRowHeight = True
            p.IsDGVCellValignmentCenter = True
            p.PrintBackColor = False

            ' Works on a copy, so removing the three (本币) columns leaves the grid's table intact;
            ' if the grid has no table, the cast fails and the error is reported.
            Dim dt As DataTable = CType(dgvInfo.DataSource, DataTable).Copy
            dt.Columns.Remove("借方金额(本币)")
            dt.Columns.Remove("贷方金额(本币)")
            dt.Columns.Remove("余额(本币)")
            p.Print(dt, False, "", Nothing)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        '无打印权限者不能打印
        Try
            ' Managers print freely; other users need Fun.cCanPrint, or an info message is shown
            ' and nothing prints.
            If Fun.Managers = False Then
                If Fun.cCanPrint = False Then
                    CommonClass.ModCommon.MsgInfo()
                    Exit Sub
                End If
            End If

            If Fun.CheckPrinter = False Then Exit Sub
            ' Print runs only after setup succeeds, since PrintPage draws with the printer object
            ' that setup creates.
            If SetupThePrinting(False) Then
                MyPrintDocument.Print()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' With _IsPrintView False, the user must confirm a print dialog, and cancelling returns False.
    ''' Page setup then asks for A4 portrait with margins of 40, falling back to the chosen
    ''' printer's defaults if that throws, and a new DataGridViewPrinter is made over dgvInfo; any
    ''' other failure is logged and returns False.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            Dim jounralType As String = ""

            If JourType = 0 Then
                jounralType = "现金"
            Else
                jounralType = "银行"
            End If
            _mName = jounralType & "日记账统计报表"

            Me.IsPrintView = _IsPrintView
            Dim objPrintOption As PrintDialog = New PrintDialog
            If Me.IsPrintView = False Then
                With objPrintOption
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog <> DialogResult.OK Then
                        Return False
                    End If
                End With
            End If
            Try
                Dim MyPageSettings As Printing.PageSettings = New Printing.PageSettings
                ' PaperSize is in hundredths of an inch, so 827 by 1169 is A4 and margins of 40
                ' are 0.4 inch.
                Dim mySize As Printing.PaperSize = New Printing.PaperSize("A4", 827, 1169)
                MyPageSettings.PaperSize = mySize
                MyPageSettings.Landscape = False  '设置纵向打印 
                With Me.MyPrintDocument
                    .DocumentName = _mName
                    ' When the dialog was skipped, these are the settings of a dialog that was
                    ' never shown.
                    .PrinterSettings = objPrintOption.PrinterSettings
                    .DefaultPageSettings = MyPageSettings
                    .DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
                End With
            Catch ex As Exception
                With Me.MyPrintDocument
                    .DocumentName = _mName
                    .PrinterSettings = objPrintOption.PrinterSettings
                    .DefaultPageSettings = objPrintOption.PrinterSettings.DefaultPageSettings
                    .DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
                End With
            End Try

            ' Creating a new printer object each time restarts drawing from the first row; the
            ' footer reads the chooser, so mflt must be set.
            MyDataGridViewPrinter = New DataGridViewPrinter(dgvInfo, MyPrintDocument, True, True, _mName, New Font("微软雅黑", 16, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            MyDataGridViewPrinter.BottomInfo = "账户名称：" & mflt.cbAcct.Text.Trim & " 币别：" & mflt.txtCuy.Text.Trim & "   "


            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim more As Boolean = -1
            ' DrawDataGridView reports whether rows remain, and HasMorePages makes the document
            ' raise PrintPage again for the next page.
            more = MyDataGridViewPrinter.DrawDataGridView(ev.Graphics)
            If more = True Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is turned into hiding, so the instance and its filter state are
        ' reused; other close reasons proceed.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True

        Me.Hide()

    End Sub
    ''' <summary>
    ''' Set when the form is hidden; the next move re-maximizes the form once and clears it.
    ''' </summary>
    Private blnChangeState As Boolean = False
    Private Sub FrmCNJournal_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next
        If Me.DesignMode Then Exit Sub

        If blnChangeState = False Then Exit Sub

        Me.WindowState = FormWindowState.Maximized

        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            blnChangeState = True
        End If
    End Sub
    ''' <summary>
    ''' Stores the chooser that loadInfo and printing read; passing Nothing leaves the grid empty.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNDayJournalReportChoose)
        InitializeComponent()
        Me.Icon = CommonClass.ModCommon.GetIcon()
        mflt = _mflt
    End Sub
    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        If mflt Is Nothing Then Exit Sub
        ' Reloads only when the chooser returns OK, so cancelling keeps the current report.
        If mflt.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.loadInfo()
        End If
    End Sub
    ''' <summary>
    ''' Set by SetupThePrinting; when it is True, the print dialog is skipped.
    ''' </summary>
    Private IsPrintView As Boolean = False
    Private Sub tsExeclOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExeclOut.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim sth As Double = 0
            Dim dt As DataTable
            If Not Me.dgvInfo.DataSource Is Nothing Then
                Dim dt1 As DataTable = Me.dgvInfo.DataSource
                dt = dt1.Copy
                ' An empty table exports nothing and only restores the cursor.
                If dt.Rows.Count <= 0 Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Export works on a copy of the bound table, with all nine columns included.
                Dim sExcel As New DataSet_Excel(dt, "")
                sExcel.Save()
            Else
                Windows.Forms.MessageBox.Show("没有可引出的数据。", "信息提示", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
