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

    ' Repair data compacts the file (JRO.JetEngine stand-in) and opens it again with its data; also
    ' in a folder with a dot in its name, where the DATA connection must be reopened to write.
    <Fact>
    Public Sub CompactKeepsTheData()
        Assert.True(ModCommon.ExecuteQuerys("Delete from S_BaseFiled where ClassID>1"))
        Assert.True(New EvnoVan.Access().CompactDatabase(_db))
        Assert.Equal(10, Rows("select * from S_BaseFiled").Count)
        Dim dotted As String = Path.Combine(_dir, "v1.2", "DATA.db")
        Directory.CreateDirectory(Path.GetDirectoryName(dotted))
        File.Copy(_db, dotted)
        Assert.True(ModCommon.OpenConnections(dotted))
        Assert.True(New EvnoVan.Access().CompactDatabase(dotted))
        Assert.True(ModCommon.ExecuteQuerys("Delete from S_BaseFiled where ClassID=1", ModCommon.ConnType.DATA, False))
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
