Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Windows.Forms
Imports CommonClass
Imports EvnoVan
Imports EvnoVan.Tests.CashierTests

''' <summary>
''' Bill entry (FrmEdit) on a small template opened as the program opens it: an amount grid 金额,
''' a date 日期, a payee 收款人 with its pick list, a check box 加急, the amount in capitals 大写
''' (an Edit whose expression is 金额) and a label 备注, on a blank data set.
''' </summary>
<Collection("DataSet")>
Public Class BillEntryTests

    Friend Const Note As String = "{BILL-TEST}"

    Private Shared Sub T(ByVal s As String)
        Assert.True(ModCommon.ExecuteQuerys(s, ModCommon.ConnType.Template, False), s)
    End Sub

    ''' <summary>A field row of S_PartProperty with every flag the editor reads set.</summary>
    Private Shared Sub Field(ByVal type As String, ByVal name As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal extra As String = "", Optional ByVal extraValues As String = "")
        T("Insert Into S_PartProperty(FNoteID,FGuid,FType,FName,FLeft,FTop,FWidth,FHeight,FIsDel,FIsPrint,FIsPrintBorder,FIsDateNotValue,FIsFontAutoZoom,FIsFontAutoFit,FIsLabCol,FIsMoneyCol,FDefinedCheck,FAutoID,FFNow,FFontName,FFontSize,FPrefixFontName,FPrefixFontSize,FWords" & extra & ") Values ('" &
          Note & "','" & name & "-g','" & type & "','" & name & "'," & x & "," & y & "," & w & "," & h & ",0,1,0,0,0,0,1,0,0,0,0,'宋体',9,'宋体',9,0" & extraValues & ")")
    End Sub

    ''' <summary>A copy of the build's blank template ini.db with the bill's head and fields, opened as the template.</summary>
    Friend Shared Function OpenBillTemplate() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "ini", "ini.db"))
            d = d.Parent
        End While
        Dim f As String = Path.Combine(Path.GetTempPath(), "bill_" & Guid.NewGuid().ToString("N") & ".EvnoVan")
        File.Copy(Path.Combine(d.FullName, "ini", "ini.db"), f)
        Assert.True(ModCommon.OpenConnections(f, ModCommon.ConnType.Template))
        T("Insert Into S_Base(FNoteID,FNoteName,FWidth,FHeight,FType,FBackColor,FIsPBackImg,FImgID) Values ('" & Note & "','测试票据',600,300,0,-1,0,0)")
        Field("Currency", "金额", 40, 40, 280, 40, ",FMaxDigit,FMinDigit,FForeColor", ",3,13,-16777216")
        Field("Date", "日期", 40, 100, 200, 20, ",FFormatVal,FDateType,FLabFormat,FDYearWidth,FDMonthWidth,FDDayWidth", ",0,0,0,60,30,30")
        Field("DropDown", "收款人", 40, 130, 200, 20, ",FBaseClass,FBaseItem", ",0,0")
        Field("Check", "加急", 260, 130, 20, 20)
        Field("Edit", "大写", 40, 160, 300, 20, ",FExpression,FTextMode,FCuyChange,FPara", ",'金额',1,1,2")
        Field("Label", "备注", 100, 50, 60, 20, ",FLabText", ",'备注'")
        Fun.NoteID = Note
        Fun.mIsManager = -1
        Fun.mUserName = "manager"
        Return f
    End Function

    Friend Shared Function Ctl(Of TC As Control)(ByVal e As FrmEdit, ByVal name As String) As TC
        For Each it In e.drawDesigner.Items
            If TypeOf it.selectControls Is TC AndAlso CObj(it.selectControls).FName = name Then Return CType(it.selectControls, TC)
        Next
        Throw New Xunit.Sdk.XunitException("no field " & name)
    End Function

    Friend Shared Function OpenEditor(ByVal file As String) As FrmEdit
        Dim e As New FrmEdit(0, "", False, "测试票据", "", Nothing, -1, "", "")
        e.FilePath = file
        e.NoteName = "测试票据"
        e.Show()
        Application.DoEvents()
        Return e
    End Function

    ''' <summary>Amount 1,234.56, 5 Mar 2026, payee 张三 from the pick list, 加急 ticked.</summary>
    Friend Shared Sub Fill(ByVal e As FrmEdit)
        Ctl(Of AcctCuy)(e, "金额").FormatString("1,234.56")
        Dim d As Dates = Ctl(Of Dates)(e, "日期")
        d.year = 2026 : d.month = 3 : d.day = 5
        Dim dd As myDropDown = Ctl(Of myDropDown)(e, "收款人")
        C(dd, "txtContext").Text = "张三"
        dd.sLeave()
        Ctl(Of myCheck)(e, "加急").signStyle = True
        e.GetType().GetMethod("sSum", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(e, Nothing)
    End Sub

    ' One bill: its S_Info id, one S_Data row per field with the typed values, the bill manager row
    ' with the amount and date, and the template's name; a second editor reads it back, the date at
    ' its saved widths. With a 支付密码 field (a label 附言 saved before it) and no pay-password
    ' elements set, the save stops at the warning and leaves no S_Info or S_Data rows behind.
    <Fact>
    Public Sub SavedBillHasItsRowsAndReadsBack()
        OpenBlankDataSet()
        Dim f As String = OpenBillTemplate()
        Using e As FrmEdit = OpenEditor(f)
            Fill(e)
            e.CheckIsSaveClick = True
            Assert.True(e.saveClick(False))
        End Using
        Dim id As Integer = CInt(Scalar("Select InfoID From S_BillManager Where FNoteID='" & Note & "'"))
        Dim rows As DataTable = ModCommon.SelectRecord("Select FName,FContext,FIntContext,TypeName From S_Data Where InfoID=" & id, ModCommon.ConnType.DATA, False).Tables(0)
        Dim v As New Dictionary(Of String, String)
        For Each r As DataRow In rows.Rows
            v(CStr(r("FName"))) = Fun.Nes(r("FContext"))
        Next
        Dim names As New List(Of String)(v.Keys)
        names.Sort(StringComparer.Ordinal)
        Assert.Equal("加急,备注,大写,收款人,日期,金额", String.Join(",", names))
        Assert.Equal(6, rows.Rows.Count)
        Assert.Equal("2026-03-05", v("日期"))
        Assert.Equal("张三", v("收款人"))
        Assert.Equal("1", v("加急"))
        Assert.Equal("1234.56", v("大写"))
        Assert.Equal(1234.56, CDbl(Scalar("Select FIntContext From S_Data Where InfoID=" & id & " And FName='金额'")), 2)
        Assert.Equal(1234.56, CDbl(Scalar("Select FRJE From S_BillManager Where InfoID=" & id)), 2)
        Assert.Equal("测试票据", Scalar("Select FNoteName From S_NoteName Where FNoteID='" & Note & "'"))
        Using e2 As FrmEdit = OpenEditor(f)
            e2.LoadData(id)
            Assert.Equal(1234.56, Ctl(Of AcctCuy)(e2, "金额").gIntVal, 2)
            Assert.Equal(5, Ctl(Of Dates)(e2, "日期").day)
            Assert.Equal(60, C(Ctl(Of Dates)(e2, "日期"), "lblShowYear").Width)
            Assert.Equal("张三", C(Ctl(Of myDropDown)(e2, "收款人"), "lblHideShow").Text)
            Assert.True(Ctl(Of myCheck)(e2, "加急").signStyle)
        End Using
        Field("PassWord", "支付密码", 40, 190, 200, 20)
        Field("Label", "附言", 40, 220, 60, 20, ",FLabText", ",'附言'")
        Dim counts As Func(Of String) = Function() Scalar("Select Count(*) From S_Info") & "," & Scalar("Select Count(*) From S_Data")
        Dim before As String = counts()
        Using e3 As FrmEdit = OpenEditor(f)
            Fill(e3)
            e3.CheckIsSaveClick = True
            Click(e3, "saveClick", False)
        End Using
        Assert.Equal(before, counts())
    End Sub

    ' The repeat rule (FrmRepeatBill's S_Repeat row, whose amount field is an amount grid): the same
    ' amount inside the date window is a repeat; outside the window, or with no rule, it is not.
    <Fact>
    Public Sub SecondIdenticalBillIsARepeatOnlyInsideTheRule()
        OpenBlankDataSet()
        Dim f As String = OpenBillTemplate()
        Using e As FrmEdit = OpenEditor(f)
            Fill(e)
            e.CheckIsSaveClick = True
            Assert.True(e.saveClick(False))
            Dim rd As String = "", rm As String = ""
            Assert.False(Fun.RepeatBill(rd, rm, e.drawDesigner, Note))
            Sql("Insert Into S_Repeat(FBegDate,FEndDate,FMoney,FNoteID,FDateGuid,FMoneyGuid) Values ('2026-03-01','2026-03-31',100,'" & Note & "','日期-g','金额-g')")
            Assert.True(Fun.RepeatBill(rd, rm, e.drawDesigner, Note))
            Assert.Equal("2026-03-05", rd)
            Ctl(Of Dates)(e, "日期").month = 4
            Assert.False(Fun.RepeatBill(rd, rm, e.drawDesigner, Note))
        End Using
    End Sub

    ' The amount grid keeps the figure in 分 (two decimals) and its value, and a non-number is 0; the
    ' capitals field turns the same amount into Chinese capitals; the date field keeps the widths the
    ' template saved (60/30/30) and in capitals pads month and day with 零 (5 Mar 2026 shows
    ' 贰零贰陆 / 零叁 / 零伍).
    <Fact>
    Public Sub AmountAndDateConvertAsTheFieldsShowThem()
        OpenBlankDataSet()
        Dim f As String = OpenBillTemplate()
        Using e As FrmEdit = OpenEditor(f)
            Fill(e)
            Dim cu As AcctCuy = Ctl(Of AcctCuy)(e, "金额")
            Assert.Equal("123456", cu.CuyValue)
            Assert.Equal(1234.56, cu.gIntVal, 2)
            Assert.Equal("壹仟贰佰叁拾肆元伍角陆分", C(Ctl(Of mEdits)(e, "大写"), "lblmyHideLabel").Text)
            cu.FormatString("abc")
            Assert.Equal(0, cu.gIntVal, 2)
            Dim d As Dates = Ctl(Of Dates)(e, "日期")
            Assert.Equal({60, 30, 30}, {C(d, "lblShowYear").Width, C(d, "lblShowMonth").Width, C(d, "lblShowDay").Width})
            d.dateformat = d.dateformat
            Assert.Equal({"贰零贰陆", "零叁", "零伍"}, {C(d, "lblShowYear").Text, C(d, "lblShowMonth").Text, C(d, "lblShowDay").Text})
        End Using
    End Sub

    ' 生成 opens the related template's bill (here one with the label 备注 alone) and is closed:
    ' the bill form's capitals still follow a new amount.
    <Fact>
    Public Sub CapitalsFollowTheAmountAfterARelatedBill()
        OpenBlankDataSet()
        Dim f As String = OpenBillTemplate()
        Sql("Insert Into S_NoteLink(FGuid,FCaption,FFileName) Values ('{REL}','关联票据','" & f & "')")
        Sql("Insert Into S_BillRelate(FNoteID,FChildNoteID) Values ('" & Note & "','{REL}')")
        Using e As FrmEdit = OpenEditor(f)
            Fill(e)
            T("Insert Into S_Base(FNoteID,FNoteName,FWidth,FHeight,FType,FBackColor,FIsPBackImg,FImgID) Values ('{REL}','关联票据',600,300,0,-1,0,0)")
            T("Update S_PartProperty Set FNoteID='{REL}' Where FName='备注'")
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each fm As Form In Application.OpenForms
                                           If TypeOf fm Is FrmRelate Then t.Stop() : fm.Close() : Exit For
                                       Next
                                   End Sub
                t.Start()
                Invoke(e, "tsRelate_Click", e, EventArgs.Empty)
            End Using
            Click(Ctl(Of AcctCuy)(e, "金额"), "FormatString", "321.45")
            Click(e, "sSum")
            Assert.Equal("叁佰贰拾壹元肆角伍分", C(Ctl(Of mEdits)(e, "大写"), "lblmyHideLabel").Text)
        End Using
    End Sub

    ' A printed bill (Fun.setPrint, into a preview controller) puts each field where the preview
    ' draws it, label 备注 at (101, 51), moved right and down by the print-set offset (38 pixels, 10 mm).
    <Fact>
    Public Sub PrintedPageMovesFieldsByTheOffset()
        OpenBlankDataSet()
        Dim f As String = OpenBillTemplate()
        ModCommon.PrintFile = Path.Combine(Path.GetTempPath(), "print_" & Guid.NewGuid().ToString("N") & ".xml")
        Using e As FrmEdit = OpenEditor(f)
            Using bmp As New Bitmap(600, 300), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                e.GetType().GetMethod("CreatePrintPage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(e, New Object() {New PrintPageEventArgs(g, New Rectangle(100, 100, 400, 100), New Rectangle(0, 0, 600, 300), New PageSettings()), True})
                Assert.True(Ink(bmp, 101, 51, 60, 20), "preview")
            End Using
            Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer: start cupsd with a default queue (see .ci/run)")
            Dim doc As PrintDocument = C(e, "mPrintDoc")
            For Each offset As Integer In {0, 38}
                Dim ds As New DataSet("Print")
                Dim t As DataTable = ds.Tables.Add("PrintSet")
                For Each col As String In {"FNoteID", "FPrinterName", "FAdjustX", "FAdjustY", "FPaperName", "FWidth", "FHeight", "FCopies", "FOrient"}
                    t.Columns.Add(col)
                Next
                t.Rows.Add(Note, "", offset, offset, "A4", 827, 1169, 1, 2)
                ds.WriteXml(ModCommon.PrintFile, XmlWriteMode.WriteSchema)
                Dim pages As New PreviewPrintController
                doc.PrintController = pages
                Assert.True(Fun.setPrint(doc, Note, 0))
                Dim page As Bitmap = pages.GetPreviewPageInfo()(0).Image
                Assert.True(Ink(page, 101 + offset, 51 + offset, 60, 20), "label not at offset " & offset)
                Assert.False(Ink(page, 201 + offset, 51 + offset, 40, 20))
            Next
        End Using
    End Sub

    ' Rounding r4 (FRounds 4) with no decimals (FFormats 0) commits -2.6 as -3, as 2.6 gives 3.
    <Fact>
    Public Sub NegativeValueRoundsAwayFromZero()
        Using m As New mEdits With {.FRounds = 4, .FFormats = 0}
            C(m, "rbMyTextBox").Text = "-2.6"
            m.ReturnRoundValue()
            Assert.Equal("-3", C(m, "rbMyTextBox").Text)
        End Using
    End Sub

    Private Shared Function Ink(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        For i As Integer = x To x + w - 1
            For j As Integer = y To y + h - 1
                If b.GetPixel(i, j).GetBrightness() < 0.5 Then Return True
            Next
        Next
        Return False
    End Function

End Class
