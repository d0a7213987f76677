Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass
Imports EvnoVan
Imports EvnoVan.Tests.BillEntryTests
Imports EvnoVan.Tests.CashierTests

''' <summary>
''' The data bridge on the bill template of BillEntryTests and an Access source (a Jet stand-in
''' file) with three rows: its column map saved and read back, and two selected rows imported.
''' </summary>
<Collection("DataSet")>
Public Class DataBridgeTests

    Private Shared Function Source() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "ini", "tempdb.db"))
            d = d.Parent
        End While
        Dim f As String = Path.Combine(Path.GetTempPath(), "src_" & Guid.NewGuid().ToString("N") & ".mdb")
        File.Copy(Path.Combine(d.FullName, "ini", "tempdb.db"), f)
        ModCommon.iniExcel = Path.Combine(d.FullName, "ini", "ini.xls")
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & f)
            cn.Open()
            For Each s As String In {"Create Table 付款 (收款人 TEXT, 金额 DOUBLE, 日期 TEXT)",
                                     "Insert Into 付款 Values ('张三', 100.5, '2026-03-01')",
                                     "Insert Into 付款 Values ('李四', 200, '2026-03-02')",
                                     "Insert Into 付款 Values ('王五', 300, '2026-03-03')"}
                Using c As New OleDbCommand(s, cn)
                    c.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return f
    End Function

    Private Shared Function Field(Of TF)(ByVal o As Object, ByVal name As String) As TF
        Return CType(o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o), TF)
    End Function

    ''' <summary>A bridge connected to the source's table 付款, on the field map step.</summary>
    Private Shared Function Bridge(ByVal src As String) As DataBridge1
        Dim b As New DataBridge1
        b.NoteName = "测试票据"
        b.Show()
        Application.DoEvents()
        C(b, "cmbDataBaseType").SelectedIndex = 1
        C(b, "txtPathA").Text = src
        Invoke(b, "DBConnection")
        C(b, "cmbTableA").SelectedIndex = C(b, "cmbTableA").FindString("付款")
        Invoke(b, "btnNext_Click", b, EventArgs.Empty)
        Return b
    End Function

    ''' <summary>Runs one of the bridge's handlers, answering the dialog of that type name it opens.</summary>
    Private Shared Sub Answer(ByVal b As DataBridge1, ByVal handler As String, ByVal dialog As String, ByVal reply As Action(Of Form))
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each fm As Form In Application.OpenForms
                                       If fm.GetType().Name = dialog Then t.Stop() : reply(fm) : Exit For
                                   Next
                               End Sub
            t.Start()
            Click(b, handler)
        End Using
    End Sub

    Private Shared Function MapOf(ByVal b As DataBridge1) As Dictionary(Of String, String)
        Dim m As New Dictionary(Of String, String)
        For Each r As DataGridViewRow In C(b, "dgFieldMap").Rows
            m(Fun.Nes(r.Cells(1).Value)) = Fun.Nes(r.Cells(0).Value)
        Next
        Return m
    End Function

    ' 收款人 and 金额 mapped to the source's columns of those names, 日期 left out: the saved map
    ' and the source setting come back in a new bridge.
    <Fact>
    Public Sub ColumnMapIsSavedAndReadBack()
        OpenBlankDataSet()
        OpenBillTemplate()
        Dim src As String = Source()
        Using b As DataBridge1 = Bridge(src)
            For Each r As DataGridViewRow In C(b, "dgFieldMap").Rows
                r.Cells(0).Value = If(Fun.Nes(r.Cells(1).Value) = "金额" Or Fun.Nes(r.Cells(1).Value) = "收款人", Fun.Nes(r.Cells(1).Value), "")
            Next
            Assert.True(CBool(Invoke(b, "SaveFieldMap")))
        End Using
        Assert.Equal(2, CInt(Scalar("Select Count(*) From S_DataBridge_Mapping Where FNoteID='" & Note & "'")))
        Assert.Equal("付款", Scalar("Select FTable From S_DataBridge Where FNoteID='" & Note & "'"))
        Using b As New DataBridge1
            b.Show()
            Application.DoEvents()
            Assert.Equal(src, C(b, "txtPathA").Text)
            Invoke(b, "btnNext_Click", b, EventArgs.Empty)
            Dim m = MapOf(b)
            Assert.Equal("金额", m("金额"))
            Assert.Equal("收款人", m("收款人"))
            Assert.Equal("", m("日期"))
        End Using
    End Sub

    ' 过滤 收款人 = 李四 shows that row alone, 金额 >= 200.0 the two rows from 200. Rows 1 and 2 of three selected: two bills, each with
    ' its own S_Info id, one bill manager row and the mapped values; the third row is not imported;
    ' 引出 saves the two, the last one ticked by two clicks in the grid, with the source's columns,
    ' the tick column left out.
    <Fact>
    Public Sub ImportMakesOneBillPerSelectedRow()
        OpenBlankDataSet()
        OpenBillTemplate()
        Using b As DataBridge1 = Bridge(Source())
            For Each r As DataGridViewRow In C(b, "dgFieldMap").Rows
                r.Cells(0).Value = If(Fun.Nes(r.Cells(1).Value) = "金额" Or Fun.Nes(r.Cells(1).Value) = "收款人", Fun.Nes(r.Cells(1).Value), "")
            Next
            Invoke(b, "btnNext1_Click", b, EventArgs.Empty)
            Dim filter = Sub(column As String, op As String, value As String)
                             Answer(b, "tsFilter_Click", "DataBridgeFilter", Sub(f)
                                                                                Field(Of ComboBox)(f, "cbxField").SelectedItem = column
                                                                                Field(Of ComboBox)(f, "cbxOp").SelectedItem = op
                                                                                Field(Of TextBox)(f, "txtValue").Text = value
                                                                                Field(Of Button)(f, "_btnOK").PerformClick()
                                                                            End Sub)
                         End Sub
            filter("收款人", "=", "李四")
            Assert.Equal(1, b.cmData.Count)
            Assert.Equal("李四", CType(b.cmData.Current, DataRowView)("收款人"))
            ' Numbers compare as numbers: as text, "200" would come before "200.0".
            filter("金额", ">=", "200.0")
            Assert.Equal(2, b.cmData.Count)
            Click(b, "tsRefresh_Click")
            ' The rows are ticked in the data itself, with the grid let go of it first so that its
            ' cell editor does not write its own value back.
            C(b, "dgData").DataSource = Nothing
            Dim data As DataTable = Field(Of DataSet)(b, "dsData").Tables(0)
            data.Rows(0)("F_Selected") = True
            data.Rows(1)("F_Selected") = True
            Using ins As New DataBridgeDataInsert(CType(C(b, "dgFieldMap").DataSource, DataTable).Copy, Field(Of Object)(b, "rcADO"), b.cmData, Field(Of DataSet)(b, "dsTemplate"))
                ins.Show()
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick, Sub()
                                           For Each fm As Form In Application.OpenForms
                                               If fm.GetType().Name.Contains("MessageBox") Then fm.Close() : Exit For
                                           Next
                                       End Sub
                    t.Start()
                    Invoke(ins, "btnOK_Click", ins, EventArgs.Empty)
                End Using
            End Using
            Dim xls As String = Path.Combine(Path.GetTempPath(), "bridge_" & Guid.NewGuid().ToString("N") & ".xls")
            ' The second tick is given through the grid and still being edited when 引出 is pressed.
            data.Rows(1)("F_Selected") = False
            Dim g As DataGrid = C(b, "dgData")
            g.DataSource = data
            Dim box As Drawing.Rectangle = g.GetCellBounds(1, data.Columns.IndexOf("F_Selected"))
            For k As Integer = 1 To 2
                Invoke(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, box.Y + box.Height \ 2, 0))
            Next
            Dim export = Sub(file As String)
                             Answer(b, "tsExcel_Click", "DialogForm", Sub(f)
                                                                          Dim dlg As Object = Field(Of Object)(f, "owner")
                                                                          CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), ComboBox).Text = file
                                                                          CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg), Button).PerformClick()
                                                                      End Sub)
                         End Sub
            export(xls)
            Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & xls & ";Extended Properties=Excel 8.0;")
                cn.Open()
                Dim sheet As New DataSet
                Call New OleDbDataAdapter(New OleDbCommand("Select * From [" & cn.GetSchema("Tables").Rows(1)("TABLE_NAME") & "]", cn)).Fill(sheet)
                Assert.Equal({"收款人", "金额", "日期"}, sheet.Tables(0).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
                Assert.Equal(2, sheet.Tables(0).Rows.Count)
            End Using
            ' 引出 from a grid that a filter left empty adds no row to the data.
            filter("收款人", "=", "赵六")
            export(Path.ChangeExtension(xls, ".2.xls"))
            Assert.Equal(3, Field(Of DataSet)(b, "dsData").Tables(0).Rows.Count)
        End Using
        Assert.Equal(2, CInt(Scalar("Select Count(*) From S_BillManager Where FNoteID='" & Note & "'")))
        ' The bill lookup (frmDemand) lists only fields with FIsShow=0.
        Assert.Equal(2, CInt(Scalar("Select Count(Distinct InfoID) From S_Data Where FNoteID='" & Note & "' And FName='收款人' And FIsShow=0")))
        Dim names As New List(Of String)
        For Each r As DataRow In ModCommon.SelectRecord("Select FContext From S_Data Where FNoteID='" & Note & "' And FName='收款人' Order By InfoID", ModCommon.ConnType.DATA, False).Tables(0).Rows
            names.Add(CStr(r(0)))
        Next
        Assert.Equal({"张三", "李四"}, names.ToArray())
        Assert.Equal(300.5, CDbl(Scalar("Select Sum(FIntContext) From S_Data Where FNoteID='" & Note & "' And FName='金额'")), 2)
    End Sub

End Class
