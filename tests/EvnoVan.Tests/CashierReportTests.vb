Imports System.Windows.Forms
Imports EvnoVan
Imports EvnoVan.Tests.CashierTests

''' <summary>The cashier reports on the small data set of CashierTests, worked out by hand.</summary>
<Collection("DataSet")>
Public Class CashierReportTests

    ' Opening 1000; January debits 600, credits 200; closing 1400 on the debit side. A further
    ' credit of 1600 leaves 200 on the credit side.
    <Fact>
    Public Sub DailyReportEndsWithGrandTotal()
        Dim id As Integer = CashAcctWithEntries()
        Using flt As New FrmCNDayJournalReportChoose, f As New FrmCNDayJournalReport(flt)
            flt.mAType = 0
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "dptBeg").Value = New Date(2026, 1, 1)
            C(flt, "dptEnd").Value = New Date(2026, 1, 1)
            f.loadInfo()
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Dim last As DataRow = t.Rows(t.Rows.Count - 1)
            Assert.Equal("合 计", last("摘要"))
            Assert.Equal(600D, CDec(last("借方金额(原币)")))
            Assert.Equal(200D, CDec(last("贷方金额(原币)")))
            Assert.Equal(1400D, CDec(last("余额(原币)")))
            Assert.Equal("借", last("方向"))
            Entry(id, 0, "2026-01-20", 0, 1600)
            f.loadInfo()
            t = CType(C(f, "dgvInfo").DataSource, DataTable)
            last = t.Rows(t.Rows.Count - 1)
            Assert.Equal("贷", last("方向"))
            Assert.Equal(200D, CDec(last("余额(原币)")))
        End Using
    End Sub

    ' February: the January entries form the opening 1400, a 6 Feb credit of 50 leaves 1350.
    <Fact>
    Public Sub FundsReportGivesOpeningMovementsAndClosing()
        Dim id As Integer = CashAcctWithEntries()
        Entry(id, 0, "2026-02-06", 0, 50)
        Using flt As New FrmCNAcctCashReportChoose, f As New FrmCNAcctCashReport(flt)
            flt.mAllFilter = "Define;2026-02-01;2026-02-28"
            flt.mCollect.Add(id)
            f.loadInfo()
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal("小计", t.Rows(0)("摘要"))
            Assert.Equal({1400D, 0D, 50D, 1350D}, {CDec(t.Rows(0)("上月余额(本币)")), CDec(t.Rows(0)("借方金额(本币)")), CDec(t.Rows(0)("贷方金额(本币)")), CDec(t.Rows(0)("本月余额(本币)"))})
        End Using
    End Sub

    ' February opening of 1000 at rate 1 and 100 at rate 6.5: the total opens at 1000 + 650.
    <Fact>
    Public Sub FundsReportTotalConvertsEachAccountAtItsRate()
        OpenBlankDataSet()
        Dim a As Integer = NewAcct(0, 1000)
        Dim b As Integer = NewAcct(0, 100)
        Sql("Insert into S_CNCurrency(FCurrency,FChSign,FEnSign,FExchange,FBaseCurrency) values ('美元','$','USD',6.5,0)")
        Sql("Update S_CNAcct set FCurrencyID=" & Scalar("Select max(FID) from S_CNCurrency") & " where FID=" & b)
        Using flt As New FrmCNAcctCashReportChoose, f As New FrmCNAcctCashReport(flt)
            flt.mAllFilter = "Define;2026-02-01;2026-02-28"
            flt.mCollect.Add(a)
            flt.mCollect.Add(b)
            f.loadInfo()
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal("总计", t.Rows(t.Rows.Count - 1)("账户"))
            Assert.Equal(1650D, CDec(t.Rows(t.Rows.Count - 1)("上月余额(本币)")))
        End Using
    End Sub

    ' Journal balance 1000 with an unticked 300 receipt; the bank's unrecorded receipt of 200 on
    ' the statement adjusts the journal side to 1000 + 300 + 200. The statement side opens at
    ' 1000 + 200 and adds the journal's 300, so both sides agree.
    <Fact>
    Public Sub ReconciliationAdjustsTheJournalBalance()
        OpenBlankDataSet()
        Dim id As Integer = NewAcct(1, 1000, 1000)
        Entry(id, 1, "2026-01-05", 300, 0)
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney) values (" & id & ",'2026-01-06','利息',0,200)")
        Using flt As New FrmCNReconciliationChoose, f As New FrmCNReconciliation(flt)
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "dtpBeginDate").Value = New Date(2026, 1, 1)
            C(flt, "dtpEndDate").Value = New Date(2026, 1, 31)
            f.loadInfo()
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal(1300.0, CDbl(t.Rows(0)("BankMoney")))
            Assert.Equal(200.0, CDbl(t.Rows(1)("BankMoney")))
            Assert.Equal("调整后（银行存款日记账）余额", t.Rows(t.Rows.Count - 1)("Bank"))
            Assert.Equal(1500.0, CDbl(t.Rows(t.Rows.Count - 1)("BankMoney")))
            Assert.Equal(1200.0, CDbl(t.Rows(0)("DayMoney")))
            Assert.Equal("调整后（银行对账单）余额", t.Rows(t.Rows.Count - 1)("Day"))
            Assert.Equal(1500.0, CDbl(t.Rows(t.Rows.Count - 1)("DayMoney")))
        End Using
    End Sub

    ' Bank statement for February: opening 100 and a January credit of 100 carry forward 0, so the
    ' 3 Feb debit of 50 shows 50. Set to credit side, the same carry 200 贷 and the 50 leaves 150 贷.
    <Fact>
    Public Sub BankStatementRunsOnFromTheCarriedForwardBalance()
        OpenBlankDataSet()
        Dim id As Integer = NewAcct(1, 0, 100)
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney) values (" & id & ",'2026-01-05','付款',0,100)")
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney) values (" & id & ",'2026-02-03','存入',50,0)")
        Using flt As New FrmCNBankStateMentChoose, f As New FrmCNBankStateMent(flt)
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "dtpBeginDate").Value = New Date(2026, 2, 1)
            C(flt, "dtpEndDate").Value = New Date(2026, 2, 28)
            f.loadInfo()
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal({"上期结转", "0.00", "存入", "50.00", "借"}, {t.Rows(0)("摘要"), t.Rows(0)("余额"), t.Rows(1)("摘要"), t.Rows(1)("余额"), t.Rows(1)("方向")})
            Sql("Insert into S_CNDBSet(Fyhdzd) values (1)")
            f.loadInfo()
            t = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal({"200.00", "贷", "-150.00", "贷"}, {t.Rows(0)("余额"), t.Rows(0)("方向"), t.Rows(1)("余额"), t.Rows(1)("方向")})
        End Using
    End Sub

    ' Outstanding items older than 30 days before 10 Mar: the 1 Jan statement line, not the 1 Mar entry.
    <Fact>
    Public Sub LongOutstandingItemsUseTheChosenDateAndDays()
        OpenBlankDataSet()
        Dim id As Integer = NewAcct(1, 0)
        Entry(id, 1, "2026-03-01", 70, 0, 1)
        Sql("Insert into S_CNBankStateMent(FAcctID,FDate,FSummary,FDebitMoney,FCreditMoney,FOutStandEntry) values (" & id & ",'2026-01-01','未达',50,0,1)")
        Using flt As New FrmCNAccountInTransitChoose, f As New FrmCNAccountInTransit(flt)
            flt.Show()
            C(flt, "cbAcct").SelectedIndex = 0
            C(flt, "cbCurrency").SelectedIndex = 0
            C(flt, "dtpDate").Value = New Date(2026, 3, 10)
            C(flt, "txtDay").Text = "30"
            f.loadInfo("")
            Dim t As DataTable = CType(C(f, "dgvInfo").DataSource, DataTable)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal(50D, CDec(t.Rows(0)("借方金额")))
        End Using
    End Sub

End Class
