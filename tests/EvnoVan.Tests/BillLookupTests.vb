Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass
Imports EvnoVan
Imports EvnoVan.Tests.CashierTests

''' <summary>
''' Bill lookup (FrmFilter -> frmDemand) and bill-stock management (BillManager, FrmBuyBill,
''' FrmNumberFilter -> FrmSearchBill) on the template of BillEntryTests, linked in S_NoteLink, with
''' three saved bills: 张三 on 1 Dec (opened), 李四 on 5 Dec (opened, its 大写 field reads 张三) and
''' 张三 on 10 Dec (voided).
''' </summary>
<Collection("DataSet")>
Public Class BillLookupTests

    Private Const Note As String = BillEntryTests.Note

    Private Shared Function Bill(ByVal payee As String, ByVal day As String, ByVal state As Integer, Optional ByVal words As String = "") As Integer
        Sql("Insert into S_Info(FNoteID) values ('" & Note & "')")
        Dim id As Integer = CInt(Scalar("Select max(InfoID) from S_Info"))
        Sql("Insert into S_Data(InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values (" & id & ",'" & Note & "','收款人-g',0,'收款人','" & payee & "','DropDown',0,0)")
        If words <> "" Then Sql("Insert into S_Data(InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values (" & id & ",'" & Note & "','大写-g',0,'大写','" & words & "','Edit',0,0)")
        Sql("Insert into S_BillManager(FNoteID,InfoID,FDate,BillState,FWho,FWhoNewBill) values ('" & Note & "'," & id & ",'" & day & "'," & state & ",'manager','manager')")
        Return id
    End Function

    Private Shared Function ThreeBills() As Integer()
        OpenBlankDataSet()
        Dim f As String = BillEntryTests.OpenBillTemplate()
        Sql("Insert into S_NoteLink(FGuid,FFileName,FCaption,FParent,FType,FOrderID,FImage) values ('" & Note & "','" & f & "','测试票据','-1',-1,0,-1)")
        Return {Bill("张三", "2026-12-01", 0), Bill("李四", "2026-12-05", 0, "张三"), Bill("张三", "2026-12-10", 2)}
    End Function

    ''' <summary>The query's filter dialog as the program opens it for the template, its OK pressed.</summary>
    Private Shared Function Query(ByVal from As Date, ByVal till As Date, Optional ByVal payee As String = "") As frmDemand
        Dim flt As New FrmFilter(Nothing, Note, True, "测试票据")
        Fun._frmFilter = flt
        C(flt, "rbnCustom").Checked = True
        C(flt, "DateFrom").Value = from
        C(flt, "DateTo").Value = till
        If payee <> "" Then
            C(flt, "cbText1").SelectedIndex = C(flt, "cbText1").FindStringExact("收款人")
            C(flt, "cbTextRelation1").SelectedIndex = 1
            C(flt, "txtText1Value1").Text = payee
        End If
        Invoke(flt, "btnOK_Click", flt, EventArgs.Empty)
        Return CType(flt.GetType().GetField("_frm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(flt), frmDemand)
    End Function

    Private Shared Function Ids(ByVal d As frmDemand) As Integer()
        Return (From r As DataGridViewRow In CType(C(d, "dgHead"), DataGridView).Rows Select CInt(r.Cells("d.InfoID").Value)).ToArray
    End Function

    ' 张三 between 1 and 6 Dec: the 10 Dec bill is out of the dates, and 李四's bill only has 张三 in
    ' another field than 收款人.
    <Fact>
    Public Sub FilterListsTheBillsOfTheDatesAndFieldValue()
        Dim b() As Integer = ThreeBills()
        Using d As frmDemand = Query(#12/1/2026#, #12/6/2026#, "张三")
            Assert.Equal({b(0)}, Ids(d))
        End Using
        Using d As frmDemand = Query(#11/1/2026#, #12/31/2026#)
            Assert.Equal(b, Ids(d))
        End Using
        ' Opened without a bill ID, the dialog offers the fields of the current template (NoteID).
        Fun.NoteID = Note
        Using flt As New FrmFilter(Nothing)
            Assert.NotEqual(-1, C(flt, "cbText1").FindStringExact("收款人"))
        End Using
    End Sub

    ' No bill in the dates gives an empty list, not every bill. A money value that is no number
    ' ("-") is reported in the program's error box (shown by the filter's own thread).
    <Fact>
    Public Sub FilterWithNoMatchListsNoBill()
        ThreeBills()
        Using d As frmDemand = Query(#1/1/2020#, #1/2/2020#)
            Assert.Empty(Ids(d))
        End Using
        Dim reported As Boolean = False
        Using w As New System.Threading.Timer(Sub()
                                                  For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList
                                                      If fm.GetType().Name = "frmMsg" Then reported = True : fm.BeginInvoke(New MethodInvoker(AddressOf fm.Close))
                                                  Next
                                              End Sub, Nothing, 200, 200), flt As New FrmFilter(Nothing, Note, True, "测试票据")
            C(flt, "txtMoney1Value1").Text = "-"
            Invoke(flt, "btnOK_Click", flt, EventArgs.Empty)
        End Using
        Assert.True(reported, "the invalid money value was not reported")
    End Sub

    ' Four bills bought under a rule (NO0001..NO0004); one issued, one printed, one voided: the rule's
    ' counts follow, one stays unused, and the number lookup finds NO0002.
    <Fact>
    Public Sub RuleCountsFollowTheBoughtBills()
        ThreeBills()
        Sql("Insert into S_BillRule(FNoteID,FNoteName,FNoteFiledID,FNoteFiled,FNoteLimitMoney,FUserID,FUser,FState,FBillName) values ('" & Note & "','测试票据','','',0,1,'manager',0,'规则一')")
        Using buy As New FrmBuyBill(CInt(Scalar("Select max(ID) from S_BillRule")))
            buy.Show()
            C(buy, "txtPrefix").Text = "NO"
            C(buy, "txtStart").Text = "0001"
            C(buy, "numCount").Value = 4
            Invoke(buy, "btnOK_Click", buy, EventArgs.Empty)
        End Using
        For Each s As String() In {New String() {"NO0001", "0"}, New String() {"NO0002", "1"}, New String() {"NO0003", "2"}}
            Sql("Update S_BillManager set BillState=" & s(1) & " where FNoteNum='" & s(0) & "'")
        Next
        Using m As New BillManager
            m.loadInfo()
            Dim r As DataGridViewRow = CType(C(m, "dgvManager"), DataGridView).Rows(0)
            Assert.Equal({"规则一", "1", "1", "1", "4", "1"}, (From n In {"规则名称", "已开单", "已作废", "已打印", "总计", "剩余数"} Select CStr(r.Cells(n).Value)).ToArray)
        End Using
        Using flt As New FrmNumberFilter, found As New FrmSearchBill(flt)
            flt.Show()
            C(flt, "txtNum").Text = "0002"
            found.Show()
            Dim g As DataGridView = CType(C(found, "dgvInfo"), DataGridView)
            Assert.Equal(1, g.Rows.Count)
            Assert.Equal({"NO0002", "已打印"}, {CStr(g.Rows(0).Cells("票据号码").Value), CStr(g.Rows(0).Cells("票据状态").Value)})
        End Using
    End Sub

    ' The ticked bills are printed; the opened one becomes printed (BillState 1), the voided one stays
    ' voided and the unticked one stays opened. Without a printer nothing is printed or marked. With a
    ' feed correction every page, a run without row 0 ticked starts again at offset 0 (no drift).
    <Fact>
    Public Sub BatchPrintMarksTheTickedBillsPrinted()
        Dim b() As Integer = ThreeBills()
        ModCommon.PrintFile = Path.Combine(Path.GetTempPath(), "print_" & Guid.NewGuid().ToString("N") & ".xml")
        Assert.True(Fun.CreatePrintSet(ModCommon.PrintFile))
        Using d As frmDemand = Query(#11/1/2026#, #12/31/2026#), t As New Timer With {.Interval = 200}
            Dim g As DataGridView = CType(C(d, "dgHead"), DataGridView)
            g.Rows(0).Cells(0).Value = True
            g.Rows(2).Cells(0).Value = True
            AddHandler t.Tick, Sub()
                                   For Each fm As Form In Application.OpenForms
                                       If fm.GetType().Name.Contains("MessageBox") Then fm.Close() : Exit For
                                   Next
                               End Sub
            t.Start()
            Invoke(d, "tsPrint_Click", d, EventArgs.Empty)
            Assert.True(Fun.WritePrintCofig(Note & ",1,50", "OffSet"))
            Dim offsets As New List(Of Object)
            For run As Integer = 1 To 2
                g.Rows(2).Cells(0).Value = True
                Invoke(d, "tsPrint_Click", d, EventArgs.Empty)
                offsets.Add(GetType(frmDemand).GetField("_offSet", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d))
            Next
            Assert.Equal(offsets(0), offsets(1))
        End Using
        Dim printed As Integer = If(PrinterSettings.InstalledPrinters.Count > 0, 1, 0)
        Assert.Equal({printed, 0, 2}, (From id In b Select CInt(Scalar("Select BillState from S_BillManager where InfoID=" & id))).ToArray)
    End Sub

    ' The lookup's preview of a saved bill of 1,234.56 draws the amount grid and the capitals field
    ' 大写 where and as wide as the bill form's preview does: the stored amount's digits, and
    ' 壹仟贰佰叁拾肆元伍角陆分 rather than the typed 1234.56. 备注 and 大写 (top left aligned) are
    ' moved out of the grid's cells and the 未授权 stamp.
    <Fact>
    Public Sub PreviewDrawsTheValuesAsTheBillFormDoes()
        OpenBlankDataSet()
        Dim f As String = BillEntryTests.OpenBillTemplate()
        Sql("Insert into S_NoteLink(FGuid,FFileName,FCaption,FParent,FType,FOrderID,FImage) values ('" & Note & "','" & f & "','测试票据','-1',-1,0,-1)")
        Assert.True(ModCommon.ExecuteQuerys("Update S_PartProperty Set FTop=iif(FName='大写',250,200), FAlignType='00' Where FName In ('备注','大写')", ModCommon.ConnType.Template, False))
        Dim pages As New List(Of Bitmap)
        Using e As FrmEdit = BillEntryTests.OpenEditor(f)
            BillEntryTests.Fill(e)
            e.CheckIsSaveClick = True
            Assert.True(e.saveClick(False))
            pages.Add(Preview(e))
        End Using
        Using d As frmDemand = Query(#1/1/2000#, #12/31/2099#)
            d.GetType().GetField("pd", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(d, Ids(d)(0))
            pages.Add(Preview(d))
        End Using
        For Each area As Rectangle In {New Rectangle(41, 41, 280, 40), New Rectangle(41, 251, 300, 40)}
            Dim form() As Integer = InkSpan(pages(0), area), lookup() As Integer = InkSpan(pages(1), area)
            Assert.InRange(lookup(0), form(0) - 4, form(0) + 4)
            Assert.InRange(lookup(1), form(1) - 4, form(1) + 4)
        Next
    End Sub

    Private Shared Function Preview(ByVal fm As Form) As Bitmap
        Dim b As New Bitmap(600, 300)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(Color.White)
            fm.GetType().GetMethod("CreatePrintPage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fm, New Object() {New PrintPageEventArgs(g, New Rectangle(0, 0, 600, 300), New Rectangle(0, 0, 600, 300), New PageSettings()), True})
        End Using
        Return b
    End Function

    ''' <summary>The first and last columns of the area with a dark pixel.</summary>
    Private Shared Function InkSpan(ByVal b As Bitmap, ByVal area As Rectangle) As Integer()
        Dim cols As New List(Of Integer)
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If b.GetPixel(x, y).GetBrightness() < 0.5 Then cols.Add(x) : Exit For
            Next
        Next
        Assert.NotEmpty(cols)
        Return {cols.First, cols.Last}
    End Function

    ' The cross-template lookup's row for a bill with an amount: the amount shows grouped with two
    ' decimals under the join's d.InfoID (a non-zero amount used to throw and leave the list empty).
    <Fact>
    Public Sub CrossTemplateRowShowsTheAmount()
        Dim b() As Integer = ThreeBills()
        Sql("Insert into S_Data(InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values (" & b(0) & ",'" & Note & "','金额-g',1,'金额','123456','Currency',0,1234.56)")
        Dim t As DataTable = ModCommon.SelectRecord("select * from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID) left join S_NoteName n on d.FNoteID=n.FNoteID where FIsShow=0 And d.FNoteID='" & Note & "' And FGuid='金额-g'").Tables(0)
        Using f As New FrmShowBillDemand(Nothing)
            Dim r As DataRow = f.ProcedureData(t).Rows(0)
            Assert.Equal({CStr(b(0)), "1,234.56", "已开单"}, {CStr(r("d.InfoID")), CStr(r("金额")), CStr(r("BillState"))})
        End Using
    End Sub

End Class
