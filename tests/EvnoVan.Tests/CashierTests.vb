Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass
Imports EvnoVan

' The program keeps one data connection (ModCommon.oOlecon) for the whole process, so tests that
' open a data set must not run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Cashier jobs on a blank data set (the build's ini/tempdb.db copied to a temp file and opened as
''' the program's DATA connection). One cash account with 1000 opening balance and three entries on
''' two days: 5 Jan debit 500 and credit 200, 6 Jan debit 100.
''' </summary>
<Collection("DataSet")>
Public Class CashierTests

    ''' <summary>
    ''' Each call walks up from the test binaries' folder to the first ancestor holding
    ''' ini/tempdb.db, then opens a fresh, GUID-named temp copy of it as the DATA connection. Every
    ''' test therefore starts from the same blank data. No test reads rows left by another.
    ''' </summary>
    Friend Shared Sub OpenBlankDataSet()
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "ini", "tempdb.db"))
            d = d.Parent
        End While
        Dim f As String = Path.Combine(Path.GetTempPath(), "cn_" & Guid.NewGuid().ToString("N") & ".db")
        File.Copy(Path.Combine(d.FullName, "ini", "tempdb.db"), f)
        Assert.True(ModCommon.OpenConnections(f, ModCommon.ConnType.DATA))
    End Sub

    ''' <summary>
    ''' The statement doubles as the assertion message, so a failing insert or update reports the
    ''' exact SQL that was refused.
    ''' </summary>
    Friend Shared Sub Sql(ByVal s As String)
        Assert.True(ModCommon.ExecuteQuerys(s, ModCommon.ConnType.DATA, False), s)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, so the query must yield at least one row.
    ''' Indexing Rows(0) of an empty table throws rather than returning Nothing.
    ''' </summary>
    Friend Shared Function Scalar(ByVal s As String) As Object
        Return ModCommon.SelectRecord(s, ModCommon.ConnType.DATA, False).Tables(0).Rows(0)(0)
    End Function

    ''' <summary>An enabled account (type 0 cash, 1 bank) built on 1 Jan 2026 in the seeded base currency.</summary>
    Friend Shared Function NewAcct(ByVal type As Integer, ByVal balance As Double, Optional ByVal bankBalance As Double = 0) As Integer
        ' The base currency's FID is read inline. Build and close dates are both 1 Jan 2026, which
        ' makes January the open period that ClosedPeriodIsRefusedUntilReopened closes and cannot
        ' reopen past.
        Sql("Insert into S_CNAcct(FAcctName,FCurrencyID,FAcctType,FDayBalance,FDayDbAccumulate,FDayCbAccumulate,FBankBalance,FBuildDate,FCloseDate,FEnable,FFreeze) " &
            "values ('账户" & type & "'," & Scalar("Select FID from S_CNCurrency where FBaseCurrency=1") & "," & type & "," & balance & ",0,0," & bankBalance & ",'2026-01-01','2026-01-01',1,1)")
        ' Taking max(FID) right after the insert yields the new account's key, since rows are
        ' added one at a time on the single connection.
        Return CInt(Scalar("Select max(FID) from S_CNAcct"))
    End Function

    Friend Shared Sub Entry(ByVal acct As Integer, ByVal type As Integer, ByVal day As String, ByVal debit As Double, ByVal credit As Double, Optional ByVal outStand As Integer = 0)
        ' The rate is fixed at 1, and the summary is "摘要" plus the date, which the journal test
        ' reads back in 摘要. The outStand flag fills FOutStandEntry, which
        ' LongOutstandingItemsUseTheChosenDateAndDays sets to 1.
        Sql("Insert into S_CNJournal(FAcctID,JouranalType,AddDate,DebitMoney,CreditMoney,Exchange,Summary,FOutStandEntry) values (" &
            acct & "," & type & ",'" & day & "'," & debit & "," & credit & ",1,'摘要" & day & "'," & outStand & ")")
    End Sub

    ''' <summary>
    ''' Running balance: 1000 + 500 = 1500, − 200 = 1300, + 100 = 1400 at the end of January.
    ''' </summary>
    Friend Shared Function CashAcctWithEntries() As Integer
        OpenBlankDataSet()
        Dim id As Integer = NewAcct(0, 1000)
        Entry(id, 0, "2026-01-05", 500, 0)
        Entry(id, 0, "2026-01-05", 0, 200)
        Entry(id, 0, "2026-01-06", 100, 0)
        Return id
    End Function

    ''' <summary>A form's control (the designer declares them Friend).</summary>
    Friend Shared Function C(ByVal o As Object, ByVal name As String) As Object
        ' Designer controls declared WithEvents compile to properties, so they are found with
        ' GetProperty, not GetField. The Object result lets callers reach members like
        ' SelectedIndex late bound.
        Return o.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Friend Shared Function Invoke(ByVal o As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Public and non-public instance methods are both searched. A name with several overloads
        ' would make GetMethod ambiguous, and an unknown name leaves Nothing to invoke.
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(o, args)
    End Function

    <Fact>
    Public Sub JournalShowsRunningBalanceAndDayMonthSubtotals()
        Dim id As Integer = CashAcctWithEntries()
        Using flt As New FrmCNChooseJournalAcct(0), j As New FrmCNJournal(flt)
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "dptBeg").Value = New Date(2026, 1, 1)
            C(flt, "dptEnd").Value = New Date(2026, 1, 1)
            ' With both dates on 1 Jan, the loaded journal still lists both January days, as the
            ' expected rows show.
            j.LoadJourInfo()
            Dim t As DataTable = CType(C(j, "dgvInfo").DataSource, DataTable)
            Dim summary As New List(Of String)
            For Each r As DataRow In t.Rows : summary.Add(r("摘要").ToString) : Next
            Assert.Equal({"期初余额", "摘要2026-01-05", "摘要2026-01-05", "本日合计", "摘要2026-01-06", "本日合计", "本月合计", "本年累计"}, summary.ToArray)
            ' Balances trace the entries: opening 1000, then 1500 and 1300 on 5 Jan, 1400 after 6
            ' Jan. The day, month and year total rows repeat the balance reached at that point.
            Assert.Equal({1000D, 1500D, 1300D, 1300D, 1400D, 1400D, 1400D, 1400D}, (From r As DataRow In t.Rows Select CDec(r("余额(原币)"))).ToArray)
            ' Row 3 is the 5 Jan day total (debit 500, credit 200). Row 6 is the month total, with
            ' debit 500 + 100 = 600.
            Assert.Equal(500D, CDec(t.Rows(3)("借方金额(原币)")))
            Assert.Equal(200D, CDec(t.Rows(3)("贷方金额(原币)")))
            Assert.Equal(600D, CDec(t.Rows(6)("借方金额(原币)")))
            Assert.Equal("借", t.Rows(6)("方向"))
            ' A download from a linked data file that is missing ends in message boxes, not in the
            ' program's error box.
            Sql("Insert into S_CNConnectSys(FType,FSysAddress) values (0,'" & Path.Combine(Path.GetTempPath(), "none.mdb") & "')")
            Dim shown As New List(Of String)
            ' A Windows Forms timer ticks on the UI thread, and the modal boxes pump messages.
            ' Each box is therefore recorded and closed from inside the synchronous DownLoadData
            ' call.
            Dim tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    For Each b As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                        If b.GetType().Name = "MessageBoxForm" Or b.GetType().Name = "frmMsg" Then shown.Add(b.GetType().Name) : b.Close()
                                    Next
                                End Sub
            tm.Start()
            Invoke(j, "DownLoadData")
            tm.Stop()
            ' Exactly two standard message boxes are expected, and no frmMsg.
            Assert.Equal({"MessageBoxForm", "MessageBoxForm"}, shown.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AmountsMustBeNumbersOnOneSide()
        ' CheckMoney returns the error text, or an empty string when exactly one side holds a
        ' number.
        Assert.Equal("金额必须为数字。", FrmCNJournalAdd.CheckMoney("12a", ""))
        Assert.Equal("借贷方不能全为零或全不为零。", FrmCNJournalAdd.CheckMoney("", ""))
        Assert.Equal("借贷方不能全为零或全不为零。", FrmCNJournalAdd.CheckMoney("10", "5"))
        Assert.Equal("", FrmCNJournalAdd.CheckMoney("", "88.5"))
    End Sub

    ' 100元: 1 card and 2 loose = 2200; 5角: 3 loose = 1.5. The book balance is 1000 + 600 - 200.
    <Fact>
    Public Sub CashCountTotalsDenominationsAndStoresTheDifference()
        Dim id As Integer = CashAcctWithEntries()
        Using f As New FrmCNCashCount
            Invoke(f, "LoadCashInfo")
            C(f, "dgvInfo").Rows(0).Cells("Card").Value = "1"
            C(f, "dgvInfo").Rows(0).Cells("One").Value = "2"
            C(f, "dgvInfo").Rows(7).Cells("One").Value = "3"
            Invoke(f, "loadSum")
            ' Row 13 holds the total: 2200 from the 100元 row plus 3 × 0.5 = 1.5 from the 5角 row in
            ' row 7, giving 2201.5.
            Assert.Equal(2201.5, CDbl(C(f, "dgvInfo").Rows(13).Cells("Sum").Value))
            f.mFilter = id & ";"
            C(f, "txtUser").Text = "张三"
            C(f, "txtTime").Text = "10:00"
            Invoke(f, "btnOK_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal(1400.0, CDbl(Scalar("Select FCashAccount from S_CNCashCount")))
        ' The stored difference is the counted 2201.5 minus the book balance 1400.
        Assert.Equal(801.5, CDbl(Scalar("Select FBalance from S_CNCashCount")))
    End Sub

    ' A journal entry and a statement line tick each other when amount and currency agree.
    <Fact>
    Public Sub AutoMatchTicksEqualAmountsOnly()
        OpenBlankDataSet()
        Dim id As Integer = NewAcct(1, 0)
        Entry(id, 1, "2026-01-05", 300, 0)
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney) values (" & id & ",'2026-01-06','存入',300,0)")
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney) values (" & id & ",'2026-01-07','其他',400,0)")
        Using flt As New FrmCNDepositChoose, f As New FrmCNBankDeposit(flt)
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "cbCurrency").SelectedIndex = 0
            C(flt, "dtpBegin").Value = New Date(2026, 1, 1)
            C(flt, "dtpEnd").Value = New Date(2026, 1, 31)
            f.Show()
            f.loadInfo()
            Invoke(f, "btnAuto_Click", f, EventArgs.Empty)
            ' A matched row is marked with two √ characters.
            Dim tick As String = ChrW(8730) & ChrW(8730)
            Assert.Equal(tick, C(f, "dgvDayInfo").Rows(0).Cells("勾对").Value)
            Assert.Equal(tick, C(f, "dgvBankDeposit").Rows(0).Cells("勾对").Value)
            ' The 400 statement line has no journal entry of equal amount, so its mark stays
            ' empty.
            Assert.Equal("", C(f, "dgvBankDeposit").Rows(1).Cells("勾对").Value)
            f.Hide()
        End Using
    End Sub

    ' Closing January posts its entries and moves the open period to February; the entry form then
    ' refuses January dates and the journal refuses the posted rows. Reopening undoes both.
    <Fact>
    Public Sub ClosedPeriodIsRefusedUntilReopened()
        Dim id As Integer = CashAcctWithEntries()
        Dim ids As New List(Of Integer) From {id}
        ' ClosePeriod returns how many accounts were closed (True) or reopened (False). The close
        ' date then moves to the first day of the next month.
        Assert.Equal(1, FrmCNAccount.ClosePeriod(ids, True))
        Assert.Equal(New Date(2026, 2, 1), Fun.GetCloseDate(id))
        Dim fid As Integer = CInt(Scalar("Select min(FID) from S_CNJournal"))
        Using flt As New FrmCNChooseJournalAcct(0), j As New FrmCNJournal(flt), add As New FrmCNJournalAdd
            Assert.True(CBool(Invoke(j, "GetIsPost", fid)))
            add.mAcctID = id
            add.Show()
            ' The entry form's earliest date follows the account's close date, so January can no
            ' longer be picked.
            Assert.Equal(New Date(2026, 2, 1), C(add, "dtpTime").MinDate)
            Assert.Equal(1, FrmCNAccount.ClosePeriod(ids, False))
            Assert.False(CBool(Invoke(j, "GetIsPost", fid)))
        End Using
        Assert.Equal(New Date(2026, 1, 1), Fun.GetCloseDate(id))
        ' The build month cannot be reopened.
        Assert.Equal(0, FrmCNAccount.ClosePeriod(ids, False))
    End Sub

    ' The accounting-item editor adds a name, then renames that row in place.
    <Fact>
    Public Sub ItemEditorAddsAndRenames()
        OpenBlankDataSet()
        Using f As New FrmCNItemEdit
            C(f, "txtItem").Text = "差旅"
            Invoke(f, "btnOK_Click", f, EventArgs.Empty)
        End Using
        Dim id As Integer = CInt(Scalar("Select FID from S_CNItem where FItem='差旅'"))
        ' mUpdate with mFID switches the same dialog from adding a row to renaming the row with
        ' that FID.
        Using f As New FrmCNItemEdit With {.mUpdate = True, .mFID = id}
            C(f, "txtItem").Text = "差旅费"
            Invoke(f, "btnOK_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal("差旅费", Scalar("Select FItem from S_CNItem where FID=" & id))
        ' A count of 1 shows the rename changed the row in place rather than adding a second item.
        Assert.Equal(1L, CLng(Scalar("Select count(*) from S_CNItem")))
    End Sub

End Class
