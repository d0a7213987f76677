Imports CommonClass

' The data jobs through CommonClass.ModCommon as the program calls it, on a copy of the built
' ini/DATA.db (served by the Jet stand-in in stubs/OleDb).
<Collection("DataSet")>
Public Class DataTests
    Implements IDisposable

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "evnovan-data-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _db As String

    Public Sub New()
        Dim install As String = Path.GetDirectoryName(GetType(DataTests).Assembly.Location)
        While Not File.Exists(Path.Combine(install, "ini", "DATA.db"))
            install = Path.GetDirectoryName(install)
        End While
        Directory.CreateDirectory(Path.Combine(_dir, "ini"))
        _db = Path.Combine(_dir, "ini", "DATA.db")
        File.Copy(Path.Combine(install, "ini", "DATA.db"), _db)
        File.Copy(Path.Combine(install, "ini", "ini.xls"), Path.Combine(_dir, "ini", "ini.xls"))
        ModCommon.MainPath = _dir & Path.DirectorySeparatorChar
        ModCommon.dbSysTFile = Path.Combine(install, "ini", "System.db")
        Assert.True(ModCommon.OpenConnections(_db, ModCommon.ConnType.DATA))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ModCommon.CloseDataConnections()
        Directory.Delete(_dir, True)
    End Sub

    Private Shared Function Rows(ByVal sql As String) As DataRowCollection
        Return ModCommon.SelectRecord(sql, ModCommon.ConnType.DATA, False).Tables(0).Rows
    End Function

    ' After CloseDataConnections the closed and disposed connection opens again on a new string,
    ' and SelectRecord's Fill opens a closed connection itself (and closes it again).
    <Fact>
    Public Sub ClosedConnectionReopensAndFillOpensItself()
        ModCommon.CloseDataConnections()
        Assert.Equal("1.0.0", Rows("select * from S_Version")(0)("Version"))
        Assert.Equal(ConnectionState.Closed, ModCommon.oOlecon.State)
        Assert.True(ModCommon.OpenConnections(_db))
        Assert.True(ModCommon.ExecuteQuerys("Update S_Version set Version='1.0.1'"))
    End Sub

    ' A new base-data class takes the first free slot: iif(X, X, '') keeps a text X, TOP 1 limits.
    <Fact>
    Public Sub NewBaseDataClassTakesTheNextFreeSlot()
        Dim free As String = "select top 1 ClassID from S_LevelClass Where iif(ClassName, ClassName,'')='' Order By ClassID"
        Assert.Equal(1, CInt(Rows(free)(0)(0)))
        Assert.True(ModCommon.ExecuteQuerys("Update S_LevelClass set ClassName='客户' where ClassID=1"))
        Assert.Equal(1, Rows(free).Count)
        Assert.Equal(2, CInt(Rows(free)(0)(0)))
    End Sub

    ' @@IDENTITY is the key of the last insert on the same connection.
    <Fact>
    Public Sub GetAutoIDReturnsTheKeyJustInserted()
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_Info(FNoteID) values ('n1')"))
        Dim first As Integer = ModCommon.GetAutoID()
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_Info(FNoteID) values ('n2')"))
        Assert.Equal(first + 1, ModCommon.GetAutoID())
        Assert.Equal("n2", Rows("select FNoteID from S_Info where InfoID=" & (first + 1))(0)(0))
    End Sub

    ' The statements run in one transaction: the real row counts are summed, and a failing
    ' statement rolls back the ones before it.
    <Fact>
    Public Sub ExecuteNonQuerysSumsRowCountsAndRollsBackOnFailure()
        Dim ok As New Collection
        ok.Add("Update S_BaseFiled set FieldShowName='代码' where FieldName='FItem0' And ClassID=2")
        ok.Add("Update S_BaseFiled set FieldShowName='x' where ClassID=3")
        Assert.Equal(11, ModCommon.ExecuteNonQuerys(ok, ModCommon.oOlecon))
        Dim bad As New Collection
        bad.Add("Update S_BaseFiled set FieldShowName='y' where ClassID=4")
        bad.Add("Update S_NoSuchTable set a=1")
        Assert.Equal(-1, ModCommon.ExecuteNonQuerys(bad, ModCommon.oOlecon))
        Assert.Equal(0, Rows("select * from S_BaseFiled where FieldShowName='y'").Count)
    End Sub

    ' Bills written with VB's Date text and ISO text are found by #date#, by Year()/Month()
    ' against quoted numbers and counted by the V_* views; Format shows the stored date.
    <Fact>
    Public Sub BillDatesCompareAsJetDates()
        Dim vbDate As String = New Date(2024, 3, 5, 14, 30, 0).ToString()
        Assert.True(ModCommon.ExecuteQuerys("Insert Into S_BillManager(FNoteID,InfoID,FDate,BillState,FRDate) Values ('g',1,'2024-03-05',0,'" & vbDate & "')"))
        Assert.True(ModCommon.ExecuteQuerys("Insert Into S_BillManager(FNoteID,InfoID,FDate,BillState) Values ('g',2,'2023-12-31',1)"))
        Assert.Equal(1, Rows("select * from S_BillManager where FDate>=#2024-03-01# And FDate<=#2024-03-05#").Count)
        Assert.Equal(1, Rows("select * from S_BillManager where year(FDate)='2024' And month(FDate)='3'").Count)
        Assert.Equal(1, Rows("select * from S_BillManager where Year(FDate)<'2024'").Count)
        Assert.Equal("2024-03-05 14:30:00", Rows("select Format(FRDate,'yyyy-MM-dd HH:mm:ss') from S_BillManager where InfoID=1")(0)(0))
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_BillRule(FNoteID,FState) values ('g',0)"))
        Dim r As DataRow = Rows("select iif(IsNull(NewStates),'0',NewStates) as a, iif(IsNull(CancelStates),'0',CancelStates) as b from (S_BillRule r left join V_NewBillState n on r.FNoteID=n.FNoteID) left join V_CancelBillState c on r.FNoteID=c.FNoteID where r.FNoteID='g'")(0)
        Assert.Equal("1", CStr(r("a")))
        Assert.Equal("0", CStr(r("b")))
    End Sub

    ' SELECT * over a join names a column both tables have by its table's alias, as the cash
    ' report reads it (a.FID); the other columns keep their names.
    <Fact>
    Public Sub JoinedColumnsOfOneNameCarryTheirAlias()
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_CNCurrency(FCurrency,FExchange) values ('人民币',1)"))
        Dim cur As Integer = ModCommon.GetAutoID()
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_CNAcct(FAcctName,FCurrencyID,FEnable) values ('现金'," & cur & ",1)"))
        Dim r As DataRow = Rows("Select * from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where FEnable=1")(0)
        Assert.Equal(ModCommon.GetAutoID(), CInt(r("a.FID")))
        Assert.Equal(cur, CInt(r("c.FID")))
        Assert.Equal("人民币", r("FCurrency"))
    End Sub

    ' A LIKE value escaped by EscapeLikeValue matches its wildcard characters literally; UCase
    ' and the Jet True/False literals work as in Access.
    <Fact>
    Public Sub LikeEscapesUCaseAndYesNoLiterals()
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_Summary(Context) values ('打9折[50%]')"))
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_Summary(Context) values ('打9折[50]')"))
        Assert.Equal(1, Rows("Select Context from S_Summary Where Context Like '%" & ModCommon.EscapeLikeValue("[50%]") & "%'").Count)
        Assert.Equal(1, Rows("select * from S_Users where ucase(UserName)='ADMIN'").Count)
        Assert.True(ModCommon.ExecuteQuerys("Insert into S_CNBankAutoCheck(FDate,FSummary,FClearingForm,FSettlement) values (True,False,True,False)"))
        Dim r As DataRow = Rows("Select * from S_CNBankAutoCheck")(0)
        Assert.True(CBool(r("FDate")))
        Assert.False(CBool(r("FSummary")))
    End Sub

    ' The Excel export (a new sheet in a copy of ini.xls, through Jet's "Excel 8.0" driver) reads
    ' back as the sheet's table, amounts formatted, the FID column left out.
    <Fact>
    Public Sub ExcelExportReadsBack()
        Dim xls As String = Path.Combine(_dir, "out.xls")
        ModCommon.iniExcel = Path.Combine(_dir, "ini", "ini.xls")
        Dim t As New DataTable
        For Each c As String In {"FID", "日期", "摘要", "借方金额(本币)"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("7", "2024-03-05", "O'Brien 付款", "1234.5")
        Assert.True(New EvnoVan.DataSet_Excel(t).Save(xls, "日记账"))
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & xls & ";Extended Properties=Excel 8.0;")
        cn.Open()
        Dim sheet As String = cn.GetSchema("Tables").Rows(1)("TABLE_NAME")
        Dim ds As New DataSet
        Call New OleDbDataAdapter(New OleDbCommand("Select * From [" & sheet & "]", cn)).Fill(ds)
        cn.Close()
        Dim r As DataTable = ds.Tables(0)
        Assert.StartsWith("日记账", sheet)
        Assert.Equal({"日期", "摘要", "借方金额(本币)"}, r.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal({"2024-03-05", "O'Brien 付款", "1,234.50"}, r.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    ' Repair data compacts the file (JRO.JetEngine stand-in) and opens it again with its data.
    <Fact>
    Public Sub CompactKeepsTheData()
        Assert.True(ModCommon.ExecuteQuerys("Delete from S_BaseFiled where ClassID>1"))
        Assert.True(New EvnoVan.Access().CompactDatabase(_db))
        Assert.Equal(10, Rows("select * from S_BaseFiled").Count)
    End Sub

    ' A data file that is not there: OpenConnections warns (the message box is closed here as
    ' soon as it shows) and returns False.
    <Fact>
    Public Sub OpenConnectionsWarnsOfAMissingFile()
        Dim shown As String = Nothing
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                        If f.Text = ModCommon.msgTitle Then shown = f.Text : f.Close() : Exit For
                                    Next
                                End Sub
        closer.Start()
        Assert.False(ModCommon.OpenConnections(Path.Combine(_dir, "ini", "NODATA.db")))
        closer.Dispose()
        Assert.Equal(ModCommon.msgTitle, shown)
    End Sub

End Class
