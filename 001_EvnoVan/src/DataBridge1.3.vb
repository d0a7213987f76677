' Renders one printed or previewed page of a form template onto the Graphics of a
' PrintPageEventArgs. CreatePrintPage loads the template's control rows for NoteID and paints the
' background. It then walks the field map grid so that each mapped control gets the value of its
' data column from drv and is drawn according to its FType. A notice is added when CheckSoftDog
' returns False, and a second pass draws lines, rectangles, images and labels from the template
' alone. Preview draws at template coordinates, real printing shifts everything by the page
' margins less _X, _Y and _offSet, and only real printing records auto-numbers through
' InsertAutoID.
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Management
Imports ADODB
Imports CommonClass
Imports EvnoVan.Fun
Imports EvnoVan.Common
Imports com.google.zxing

Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form
    '==========================================================================================
    Private Sub CreatePrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal _PrintView As Boolean)  '制单不限页打印
        ' ev supplies the Graphics and the margin bounds, and _PrintView selects preview
        ' coordinates and skips the auto-number insert. Everything else comes from form state:
        ' dsTemplate, dsData, the current row drv, the dgFieldMap grid, NoteID, the background
        ' fields _BackImg, _BackColor and _PrintBackImg, the sizes _ImgWidth and _ImgHeight, and
        ' the offsets _X, _Y and _offSet.
        Try
            Dim strGUID As String = ""
            ' A missing template or event argument ends the page before the print area is set up.
            If dsTemplate Is Nothing Then Exit Sub
            If ev Is Nothing Then Exit Sub
            '设置打印区域
            PrintSetingVH(ev, _ImgWidth, _ImgHeight, _PrintView, "")
            ' These checks come after PrintSetingVH, so with no dataset or current row the print
            ' area is still configured but nothing, not even the background, is drawn.
            If dsData Is Nothing Then Exit Sub
            If drv Is Nothing Then Exit Sub
            ' Only rows not flagged deleted are loaded for the current NoteID, and single quotes
            ' in NoteID are doubled so that the value stays one SQL literal. If the call returns
            ' Nothing, the Tables(0) access throws and the outer Catch reports it.
            Dim dt As DataTable = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(NoteID, "'", "''") & "'", 1, True).Tables(0) '选择要打印的控件
            Dim ddltext As String = ""      '当前的值
            Dim Align As String = ""
            Dim FFontStir As FontStyle
            Dim PrefixFontStir As FontStyle '前缀字形
            Dim isign As Integer = 0    '0 没有画线 1 画线
            Dim x As Integer            '起点
            Dim y As Integer            '起点
            Dim width As Integer        '
            Dim height As Integer
            Dim gid As String = ""      '控件的guid
            Dim isPrint As Boolean = False
            Dim IsFontAuto As Boolean = False
            Dim IsFontFit As Boolean = False
            Dim ls_fontName As String
            Dim ln_fontSize As Single
            Dim FfontStyle As Integer
            Dim fGcolor As Integer
            Dim ftype As String = ""
            Dim font As Font
            Dim fcolor As Integer
            Dim FcBrush As Brush
            Dim FieldName As String
            Dim LblText As String = ""
            Dim ex As Exception
            Dim Translate As Integer = 0
            Dim leftWid As Integer = 0
            Dim topHei As Integer = 0
            Dim GuiDuPanDuan As Boolean = False
            Dim MoneyRet As Integer     '不带符号的金额值的小数位
            Dim prefix As Integer       '金额前缀 2:  前缀
            Dim moneyString As String   '带符号的字符串
            Dim NCol As Integer
            Dim backColor As Brush
            Dim x1, w1, h1, W2, H2 As Integer
            Dim linecolor As Integer
            Dim lineWidth As Integer
            Dim linetype As Integer
            Dim nMarginLeft As Integer
            Dim nMarginTop As Integer
            ' In preview, controls are drawn at template coordinates. When printing, every drawing
            ' position is reduced by these offsets. For example, MarginBounds.Left 100 and _X 20
            ' give nMarginLeft 80, so a control stored at FLeft 199 (x 200) lands at 120. The top
            ' offset also subtracts _offSet.
            If _PrintView Then
                nMarginLeft = 0
                nMarginTop = 0
            Else
                nMarginLeft = ev.MarginBounds.Left - _X
                nMarginTop = ev.MarginBounds.Top - _Y - _offSet
            End If

            '有默认的背景图
            ' 有背景图片
            If _PrintView = True Or _PrintBackImg = 0 Then
                '1.打印背景图，设置入参，纸张大小是（横向A4，297mm，210mm）          画背景 
                If Not _BackImg Is Nothing Then
                    ' The background is painted at minus the offsets so that it shares the origin
                    ' used by every control. It is painted before any control so the controls draw
                    ' over it. In preview it is always painted; on paper only when _PrintBackImg
                    ' is 0.
                    ev.Graphics.DrawImage(_BackImg, -nMarginLeft, -nMarginTop, _ImgWidth, _ImgHeight)
                Else
                    ' With no background image, the whole page area is flooded with _BackColor,
                    ' read as a packed ARGB integer.
                    backColor = New SolidBrush(Color.FromArgb(_BackColor))
                    ev.Graphics.FillRectangle(backColor, -nMarginLeft, -nMarginTop, _ImgWidth, _ImgHeight)
                End If
            End If

            Dim rowsL() As DataRow      '不是直线的集合
            Dim rowsI() As DataRow      '直线的集合
            ' The two filters overlap, because Label matches both. The first pass draws only
            ' Labels named in the field map, using FAlignType. The second pass draws every
            ' printable Label again, centred, whether it is mapped or not. Line, Retangle and
            ' Image rows are handled only in the second pass.
            rowsL = dt.Select("FType Not In ('Line','Retangle','Image')")
            rowsI = dt.Select("FType In ('Line','Retangle','Image','Label')")
            Dim i As Integer = 0
            Dim ColName As String = ""
            Dim MapName As String = ""
            ' Pass one is driven by the field map grid, not by the template. In each grid row,
            ' cell 0 holds the data column name and cell 1 the control name. A template control is
            ' drawn once for every grid row that names it, and a control named by no grid row is
            ' not drawn in this pass.
            For a As Integer = 0 To dgFieldMap.RowCount - 1
                ddltext = ""
                ColName = dgFieldMap.Rows(a).Cells(0).Value
                MapName = dgFieldMap.Rows(a).Cells(1).Value
                For i = 0 To rowsL.Length - 1
                    ' Matching is by FName. When several template rows share the name, all of them
                    ' are drawn with the same value.
                    If MapName = Nes(rowsL(i).Item("FName")) Then
                        ' Every stored position and size gets 1 added. In this pass y also
                        ' includes _offSet, which the second pass does not add.
                        x = vNes(rowsL(i).Item("FLeft")) + 1                  '起点
                        y = vNes(rowsL(i).Item("FTop")) + 1 + _offSet         '起点
                        width = vNes(rowsL(i).Item("FWidth")) + 1               '
                        height = vNes(rowsL(i).Item("FHeight")) + 1        '
                        gid = Nes(rowsL(i).Item("FGuid"))                     '控件的guid
                        ' A failed read is logged, and ddltext keeps its current value: empty for
                        ' the first match in this grid row, or the previous match's text
                        ' otherwise. An empty ColName leaves ddltext as it is.
                        Try
                            If ColName <> "" Then ddltext = Nes(drv.Item(ColName))
                        Catch ex
                            WriteErrorLogs(ex.ToString)
                        End Try
                        ' isPrint decides whether the control is drawn at all. The two font flags
                        ' choose among the three text-sizing branches used by DropDown and Edit,
                        ' and FIsFontAutoZoom is tested before FIsFontAutoFit.
                        isPrint = Nes(rowsL(i).Item("FIsPrint"))
                        IsFontFit = Nes(rowsL(i).Item("FIsFontAutoFit"))       '适合控件
                        IsFontAuto = Nes(rowsL(i).Item("FIsFontAutoZoom"))     '缩放文本
                        ls_fontName = Nes(rowsL(i).Item("FFontName"))          '字体
                        ln_fontSize = vNes(rowsL(i).Item("FFontSize"))         '字号
                        FfontStyle = vNes(rowsL(i).Item("FFontStyle"))         '字形
                        fGcolor = vNes(rowsL(i).Item("FForeColors"))           '字体颜色
                        Align = Nes(rowsL(i).Item("FAlignType"))               '位置
                        ftype = Nes(rowsL(i).Item("FType"))   '类型
                        ' A row with neither a font name nor a size falls back to 9-point 宋体. Only
                        ' style codes 0, 1, 2, 4 and 8 are mapped. Any other code, such as 3,
                        ' leaves FFontStir with the style of the previous control, or Regular if
                        ' none has been set yet.
                        If ls_fontName = "" And ln_fontSize = 0.0 Then
                            font = New Font("宋体", 9)
                        Else
                            Select Case FfontStyle
                                Case 1
                                    FFontStir = FontStyle.Bold
                                Case 2
                                    FFontStir = FontStyle.Italic
                                Case 0
                                    FFontStir = FontStyle.Regular
                                Case 8
                                    FFontStir = FontStyle.Strikeout
                                Case 4
                                    FFontStir = FontStyle.Underline
                            End Select
                            font = New Font(ls_fontName, ln_fontSize, FFontStir)       '字体
                        End If
                        ' A stored 0 is treated as black, because Color.FromArgb(0) would give a
                        ' fully transparent colour. Any other value is taken as packed ARGB with
                        ' alpha in the high byte.
                        If fGcolor = 0 Then
                            FcBrush = Brushes.Black
                        Else
                            FcBrush = New SolidBrush(Color.FromArgb(fGcolor))
                        End If
                        ' Continue For inside this Select moves on to the next template row of the
                        ' inner loop, not to the next grid row.
                        Select Case ftype
                            Case "Date"  '时间
                                If isPrint = False Then Continue For
                                Dim datedate As Dates
                                Dim datestr() As String
                                Dim datedf As New StringFormat
                                datedate = New Dates(False)
                                ' An empty value draws nothing. The value is split on '-'. With at
                                ' least two parts, the first sets the year and the second the
                                ' month, and a third part, if present, sets the day. A value with
                                ' no dash is skipped. CInt on a non-numeric part throws and ends
                                ' the page in the outer Catch.
                                If ddltext = "" Then Continue For
                                datestr = ddltext.Split("-")
                                If datestr.Length > 1 Then
                                    With datedate
                                        .year = CInt(datestr(0))
                                        .month = CInt(datestr(1))
                                        If datestr.Length > 2 Then .day = CInt(datestr(2))
                                        .Width = width
                                        .Height = height
                                        .FFonts = font
                                        .dateformat = vNes(rowsL(i).Item("FFormatVal"))   '格式化
                                        .datemode = vNes(rowsL(i).Item("FDateType"))      '日期类型
                                        .tagmode = vNes(rowsL(i).Item("FLabFormat"))      '分割符
                                        .showtag = rowsL(i).Item("FIsLabCol")                 '显隐
                                        .lblShowYear.Width = vNes(rowsL(i).Item("FDYearWidth"))
                                        .lblShowMonth.Width = vNes(rowsL(i).Item("FDMonthWidth"))
                                        .lblShowDay.Width = vNes(rowsL(i).Item("FDDayWidth"))
                                        ' A month value width of exactly 15 hides both month
                                        ' labels, and that also switches the layout below to its
                                        ' month-hidden branch.
                                        If .lblShowMonth.Width = 15 Then
                                            .lblShowMonth.Visible = False
                                            .lblMonth.Visible = False
                                        End If
                                        Dim pWid As Single = 0.0
                                        Dim pyWid As Single = 0.0   '年的宽度
                                        Dim pmWid As Single = 0.0
                                        Dim pdWid As Single = 0.0
                                        Dim posyw As Single = 0.0
                                        Dim posy As Single = 0.0    '控件的位置
                                        Dim posx As Single = 0.0
                                        Dim posh As Single = 0.0
                                        Dim posd As Single = 0.0
                                        Dim posw As Single = 0.0
                                        '这个是确定年显隐的情况下的位置
                                        posy = y - nMarginTop
                                        posx = x - nMarginLeft
                                        posyw = posx + .lblShowYear.Width
                                        If .lblShowMonth.Visible Then '月显示的话  
                                            posh = posyw + .lblYear.Width
                                            posd = posh + .lblShowMonth.Width
                                            posw = posd + .lblMonth.Width
                                            pWid = posw + .lblShowDay.Width
                                        Else                '月不显示
                                            ' With the month hidden, the day value starts
                                            ' lblMonth.Width after posyw, where the year caption
                                            ' is drawn. posh and posd stay 0, but the rectangles
                                            ' built from them are not drawn because both month
                                            ' labels are hidden.
                                            posw = posyw + .lblMonth.Width
                                            pWid = posw + .lblShowDay.Width
                                        End If
                                        ' Each label's text is centred in its own rectangle. The
                                        ' rectangle heights come from the labels, not from the
                                        ' control height.
                                        datedf.Alignment = StringAlignment.Center
                                        datedf.LineAlignment = StringAlignment.Center
                                        font = .FFonts
                                        Dim rectfdpshowyear As New RectangleF(posx, posy, .lblShowYear.Width, .lblShowYear.Height)
                                        Dim rectfdpyear As New RectangleF(posyw, posy, .lblYear.Width, .lblYear.Height)
                                        Dim rectfdpshowmonth As New RectangleF(posh, posy, .lblShowMonth.Width, .lblShowMonth.Height)
                                        Dim rectfdpmonth As New RectangleF(posd, posy, .lblMonth.Width, .lblMonth.Height)
                                        Dim rectfdpshowday As New RectangleF(posw, posy, .lblShowDay.Width, .lblShowDay.Height)
                                        Dim rectfdpday As New RectangleF(pWid, posy, .lblDay.Width, .lblDay.Height)

                                        If .lblShowYear.Visible = True Then ev.Graphics.DrawString(.lblShowYear.Text, font, FcBrush, rectfdpshowyear, datedf)
                                        If .lblYear.Visible = True Then ev.Graphics.DrawString(.lblYear.Text, font, FcBrush, rectfdpyear, datedf)
                                        If .lblShowMonth.Visible = True Then ev.Graphics.DrawString(.lblShowMonth.Text, font, FcBrush, rectfdpshowmonth, datedf)
                                        If .lblMonth.Visible = True Then ev.Graphics.DrawString(.lblMonth.Text, font, FcBrush, rectfdpmonth, datedf)
                                        If .lblShowDay.Visible = True Then ev.Graphics.DrawString(.lblShowDay.Text, font, FcBrush, rectfdpshowday, datedf)
                                        If .lblDay.Visible = True Then ev.Graphics.DrawString(.lblDay.Text, font, FcBrush, rectfdpday, datedf)
                                        ' After drawing, the helper control is made invisible; the
                                        ' page itself receives only the strings drawn above.
                                        .Visible = False
                                    End With
                                End If

                            Case "DropDown"
                                If isPrint = False Then Continue For
                                ' The dropdown control is never shown. Its label and text box both
                                ' carry the value so that setFontAutoFit and ResetString in the
                                ' fit branch have controls holding it.
                                Dim dropdown As New myDropDown
                                With dropdown
                                    .lblHideShow.Text = ddltext
                                    .txtContext.Text = ddltext
                                End With

                                ' The text rectangle is 3 pixels wider and taller than the
                                ' control. The label passed to the sizing helpers gets the exact
                                ' width and height.
                                Dim rect As New Rectangle(x - nMarginLeft, y - nMarginTop, width + 3, height + 3)
                                Dim strFomatVertical As New StringFormat
                                ' GenericTypographic drops the extra padding GDI+ adds around
                                ' measured text, so strings sit tighter in the rectangle than in
                                ' the Label case, which uses a default StringFormat.
                                strFomatVertical = StringFormat.GenericTypographic
                                ' Align is a two-character code. The first digit sets the vertical
                                ' position and the second the horizontal one, each with 0 for
                                ' near, 1 for centre and 2 for far; for example "12" centres
                                ' vertically and pushes the text right. The Case values are
                                ' concatenations such as 0 & 1, which give "01". Any other code
                                ' keeps the format's existing alignment.
                                Select Case Align
                                    Case 0 & 0
                                        strFomatVertical.Alignment = StringAlignment.Near
                                        strFomatVertical.LineAlignment = StringAlignment.Near
                                    Case 0 & 1
                                        strFomatVertical.Alignment = StringAlignment.Center
                                        strFomatVertical.LineAlignment = StringAlignment.Near
                                    Case 0 & 2
                                        strFomatVertical.Alignment = StringAlignment.Far
                                        strFomatVertical.LineAlignment = StringAlignment.Near
                                    Case 1 & 1
                                        strFomatVertical.Alignment = StringAlignment.Center
                                        strFomatVertical.LineAlignment = StringAlignment.Center
                                    Case 1 & 0
                                        strFomatVertical.Alignment = StringAlignment.Near
                                        strFomatVertical.LineAlignment = StringAlignment.Center
                                    Case 1 & 2
                                        strFomatVertical.Alignment = StringAlignment.Far
                                        strFomatVertical.LineAlignment = StringAlignment.Center
                                    Case 2 & 1
                                        strFomatVertical.Alignment = StringAlignment.Center
                                        strFomatVertical.LineAlignment = StringAlignment.Far
                                    Case 2 & 0
                                        strFomatVertical.Alignment = StringAlignment.Near
                                        strFomatVertical.LineAlignment = StringAlignment.Far
                                    Case 2 & 2
                                        strFomatVertical.Alignment = StringAlignment.Far
                                        strFomatVertical.LineAlignment = StringAlignment.Far
                                End Select
                                With dropdown.lblHideShow
                                    .Width = width
                                    .Height = height
                                    ' The three sizing modes are exclusive and tested in order.
                                    ' Auto zoom takes the font from setFont. Fit takes the font
                                    ' from setFontAutoFit and passes the text through ResetString.
                                    ' Otherwise InsertNewLine rewrites the text and the template
                                    ' font is kept. A font replaced here affects only this
                                    ' control, because font is rebuilt for the next one.
                                    If IsFontAuto = True Then
                                        font = setFont(font, width, height, .Text)
                                        ev.Graphics.DrawString(ddltext, font, FcBrush, rect, strFomatVertical)
                                    ElseIf IsFontFit = True Then
                                        font = setFontAutoFit(font, dropdown.lblHideShow, dropdown.txtContext)
                                        ev.Graphics.DrawString(ResetString(ddltext, dropdown.lblHideShow), font, FcBrush, rect, strFomatVertical)
                                    Else
                                        ddltext = InsertNewLine(ddltext, width, height, ftype)
                                        ev.Graphics.DrawString(ddltext, font, FcBrush, rect, strFomatVertical)
                                    End If
                                End With
                            Case "Edit"
                                If isPrint = False Then Continue For
                                Dim ed As New mEdits
                                With ed
                                    Translate = 1
                                    ' Edit draws the text held in its hidden label, not ddltext
                                    ' directly. When the mapped value is empty, the template's
                                    ' FLabText becomes the content instead.
                                    If ddltext = "" Then
                                        .context = Nes(rowsL(i).Item("FLabText"))
                                    Else
                                        .context = ddltext
                                    End If
                                    .FAutoID = rowsL(i).Item("FAutoID")         '自动编号
                                    .GID = gid
                                    ' The settings from FCuyChange, FPara, FWords, FPre and FSuf
                                    ' apply only when the text box holds non-blank text after
                                    ' context has been set. gChanges runs before choosePre, and
                                    ' any getPostfix result is appended to the hidden label
                                    ' afterwards.
                                    If .rbMyTextBox.Text.Trim <> "" Then
                                        .moneyChangeMode = vNes(rowsL(i).Item("FCuyChange"))
                                        .BigNumPara = vNes(rowsL(i).Item("FPara"))        '精度
                                        .haveWord = iNes(rowsL(i).Item("FWords"))         '汉字
                                        '金额前缀
                                        .prefix = vNes(rowsL(i).Item("FPre"))             '前缀
                                        .postfix = Nes(rowsL(i).Item("FSuf"))             '后缀
                                        .gChanges()
                                        .choosePre()
                                        If .getPostfix <> "" Then
                                            .lblmyHideLabel.Text = .lblmyHideLabel.Text & .getPostfix
                                        End If
                                    End If

                                    ' For auto-numbered fields, the newest S_AutoID row (highest
                                    ' ID) for this NoteID and control GUID supplies the value. The
                                    ' value is stored reversed and turned back with StrReverse, so
                                    ' a stored "cba" prints as "abc". It replaces both the content
                                    ' and the label text before drawing, and if no row exists the
                                    ' content chosen above stays.
                                    If .FAutoID = True Then             '自动编号
                                        ' NoteID and the GUID both have single quotes doubled
                                        ' before they are placed in the query text.
                                        Dim ds As DataSet = SelectRecord("select ID,FNoteID,FGuid,sValue from S_AutoID where FNoteID='" & Replace(NoteID, "'", "''") & "' and FGuid='" & Replace(.GID, "'", "''") & "' order by ID DESC", ConnType.DATA, True)
                                        Dim Str As String
                                        If Not ds Is Nothing Then
                                            If ds.Tables(0).Rows.Count > 0 Then
                                                Str = StrReverse(Nes(ds.Tables(0).Rows(0).Item("sValue")))
                                                SetAutoID(Str)
                                                ed.context = Str
                                                ed.lblmyHideLabel.Text = Str
                                            End If
                                        End If
                                        ' This runs on every printed render of the page, not in preview,
                                        ' and adds a row even when none existed before.
                                        If Not _PrintView Then InsertAutoID(NoteID, .GID, ed.context)
                                    End If

                                    Dim rect As New Rectangle(x - nMarginLeft, y - nMarginTop, width + 3, height + 3)
                                    ' The hidden label gets the exact control size and is what
                                    ' setFontAutoFit and ResetString work against below, while
                                    ' drawing uses the larger rect.
                                    .lblmyHideLabel.Width = width
                                    .lblmyHideLabel.Height = height
                                    Dim strFomat As New StringFormat
                                    strFomat = StringFormat.GenericTypographic
                                    Select Case Align
                                        Case 0 & 0
                                            strFomat.Alignment = StringAlignment.Near
                                            strFomat.LineAlignment = StringAlignment.Near
                                        Case 0 & 1
                                            strFomat.Alignment = StringAlignment.Center
                                            strFomat.LineAlignment = StringAlignment.Near
                                        Case 0 & 2
                                            strFomat.Alignment = StringAlignment.Far
                                            strFomat.LineAlignment = StringAlignment.Near
                                        Case 1 & 1
                                            strFomat.Alignment = StringAlignment.Center
                                            strFomat.LineAlignment = StringAlignment.Center
                                        Case 1 & 0
                                            strFomat.Alignment = StringAlignment.Near
                                            strFomat.LineAlignment = StringAlignment.Center
                                        Case 1 & 2
                                            strFomat.Alignment = StringAlignment.Far
                                            strFomat.LineAlignment = StringAlignment.Center
                                        Case 2 & 1
                                            strFomat.Alignment = StringAlignment.Center
                                            strFomat.LineAlignment = StringAlignment.Far
                                        Case 2 & 0
                                            strFomat.Alignment = StringAlignment.Near
                                            strFomat.LineAlignment = StringAlignment.Far
                                        Case 2 & 2
                                            strFomat.Alignment = StringAlignment.Far
                                            strFomat.LineAlignment = StringAlignment.Far
                                    End Select
                                    '【有的控件有两个文本框，此部分去掉】
                                    If IsFontAuto = True Then      '缩放原始文本
                                        Dim font_auto As Font = setFont(font, width, height, .lblmyHideLabel.Text)
                                        ev.Graphics.DrawString(.lblmyHideLabel.Text, font_auto, FcBrush, rect, strFomat)
                                    ElseIf IsFontFit = True Then       '适合控件
                                        Dim font_fit As Font = setFontAutoFit(font, .lblmyHideLabel, .rbMyTextBox)
                                        ev.Graphics.DrawString(ResetString(.lblmyHideLabel.Text.Trim, .lblmyHideLabel), font_fit, FcBrush, rect, strFomat)
                                    Else
                                        ddltext = InsertNewLine(.lblmyHideLabel.Text, width, height, ftype)
                                        ev.Graphics.DrawString(ddltext, font, FcBrush, rect, strFomat)
                                    End If
                                End With
                            Case "Check"    '单选、复选框
                                If isPrint = False Then Continue For
                                ' Only the exact strings "1" and "0" are recognised. "1" draws a
                                ' check mark at the control's top-left corner, with no alignment
                                ' and no clipping rectangle. "0" draws an empty string. Any other
                                ' value, such as "True", prints nothing inside the box.
                                If ddltext = "1" Then
                                    ev.Graphics.DrawString("√", font, FcBrush, x - nMarginLeft, y - nMarginTop)
                                ElseIf ddltext = "0" Then
                                    ev.Graphics.DrawString("", font, FcBrush, x - nMarginLeft, y - nMarginTop)
                                End If
                                ' The Check border is always a solid 1-pixel black line, unlike
                                ' Label borders, which follow FLineType.
                                If Nes(rowsL(i).Item("FIsPrintBorder")) Then '控件的边框
                                    Dim pencount As New Pen(Color.Black, 1.0F)
                                    pencount.DashStyle = Drawing2D.DashStyle.Solid
                                    ev.Graphics.DrawRectangle(pencount, x - nMarginLeft, y - nMarginTop, width, height)
                                End If
                            Case "Label"    '标签
                                If isPrint = False Then Continue For
                                ' In this pass a Label prints its fixed FLabText, not the mapped
                                ' value. The text is placed by the two-digit Align code inside the
                                ' exact control rectangle, and an unknown code leaves the new
                                ' StringFormat at near/near.
                                Dim recp As New RectangleF(x - nMarginLeft, y - nMarginTop, width, height)
                                Dim strFomat As New StringFormat
                                Select Case Align
                                    Case 0 & 0
                                        strFomat.Alignment = StringAlignment.Near
                                        strFomat.LineAlignment = StringAlignment.Near
                                    Case 0 & 1
                                        strFomat.Alignment = StringAlignment.Center
                                        strFomat.LineAlignment = StringAlignment.Near
                                    Case 0 & 2
                                        strFomat.Alignment = StringAlignment.Far
                                        strFomat.LineAlignment = StringAlignment.Near
                                    Case 1 & 1
                                        strFomat.Alignment = StringAlignment.Center
                                        strFomat.LineAlignment = StringAlignment.Center
                                    Case 1 & 0
                                        strFomat.Alignment = StringAlignment.Near
                                        strFomat.LineAlignment = StringAlignment.Center
                                    Case 1 & 2
                                        strFomat.Alignment = StringAlignment.Far
                                        strFomat.LineAlignment = StringAlignment.Center
                                    Case 2 & 1
                                        strFomat.Alignment = StringAlignment.Center
                                        strFomat.LineAlignment = StringAlignment.Far
                                    Case 2 & 0
                                        strFomat.Alignment = StringAlignment.Near
                                        strFomat.LineAlignment = StringAlignment.Far
                                    Case 2 & 2
                                        strFomat.Alignment = StringAlignment.Far
                                        strFomat.LineAlignment = StringAlignment.Far
                                End Select
                                ev.Graphics.DrawString(Nes(rowsL(i).Item("FLabText")), font, FcBrush, recp, strFomat)
                                '画边框
                                If Nes(rowsL(i).Item("FIsPrintBorder")) Then '控件的边框
                                    Dim pencount As New Pen(Color.Black, 1.0F)
                                    ' FLineType 0 to 4 choose the dash style. Any other code keeps
                                    ' the Pen's default solid style.
                                    Select Case vNes(rowsL(i).Item("FLineType"))
                                        Case 0
                                            pencount.DashStyle = Drawing2D.DashStyle.Solid
                                        Case 1
                                            pencount.DashStyle = Drawing2D.DashStyle.Dash
                                        Case 2
                                            pencount.DashStyle = Drawing2D.DashStyle.Dot
                                        Case 3
                                            pencount.DashStyle = Drawing2D.DashStyle.DashDot
                                        Case 4
                                            pencount.DashStyle = Drawing2D.DashStyle.DashDotDot
                                    End Select
                                    ev.Graphics.DrawRectangle(pencount, x - nMarginLeft, y - nMarginTop, width, height)
                                End If
                            Case "Currency" '金额
                                If isPrint = False Then Continue For
                                ' Currency draws a value as a row of cells, one character each,
                                ' optionally under a 15-pixel strip of column captions. FMaxDigit
                                ' and FMinDigit give the first and last caption indices in
                                ' AcctStr, and their span sets the cell count. The cells show
                                ' CuyValue after FormatString has been given the mapped text.
                                Dim Acct As New AcctCuy
                                With Acct
                                    .Left = x - nMarginLeft
                                    .Top = y - nMarginTop
                                    .Width = width
                                    .Height = height
                                    .Fonts = font
                                    .SetTop = vNes(rowsL(i).Item("FMaxDigit"))     '组起始日
                                    .SetUp = vNes(rowsL(i).Item("FMinDigit"))      '组截止日
                                    ' This colour is read from FForeColor, not FForeColors, again
                                    ' with 0 meaning black.
                                    .ForeColors = If(vNes(rowsL(i).Item("FForeColor")) = 0, Color.Black, Color.FromArgb(vNes(rowsL(i).Item("FForeColor"))))
                                    ' ShowLabel and PrintBorderStyle take the raw column values.
                                    ' Below, they decide whether the caption strip appears and
                                    ' whether the cell outlines are visible.
                                    .ShowLabel = rowsL(i).Item("FIsMoneyCol")      '标签
                                    .MoneySymbol = Nes(rowsL(i).Item("FMoneySymbol"))  '货币符号
                                    .PrintBorderStyle = rowsL(i).Item("FIsPrintBorder")    '边框边线
                                    '设置金额实际值
                                    .FormatString(ddltext)
                                    .FExpression = Nes(rowsL(i).Item("FExpression")) '取值公式
                                    .IsPrint = isPrint
                                End With
                                With Acct
                                    If .IsPrint = False Then Continue For
                                    ' The cell count is FMinDigit − FMaxDigit + 1, so 0 to 9 gives
                                    ' 10 cells. Cell width is Width divided by that count and
                                    ' converted to Integer: Width 201 over 10 cells gives 20,
                                    ' leaving one pixel unused. A count of 0 makes the quotient
                                    ' infinite, the Integer conversion throws, and the page ends.
                                    Dim tmpRows As Integer = .SetUp - .SetTop + 1    '解决多行输入的问题
                                    Dim AcctFormat As New StringFormat
                                    AcctFormat.LineAlignment = StringAlignment.Center
                                    AcctFormat.Alignment = StringAlignment.Center
                                    ' folderWidth is the fixed height of the caption strip.
                                    ' folderHeight is the height left for the digit row beneath
                                    ' it, less one pixel.
                                    Dim folderWidth As Integer = 15
                                    Dim folderHeight As Integer = .Height - folderWidth - 1
                                    Dim FolderCellWidth As Integer = .Width / tmpRows '每个单元格宽度
                                    Dim myHeight As Integer = tmpRows         '总共的行数
                                    Dim myWidth As Integer = 2
                                    Dim rect As New Rectangle(.Left, .Top, .Width, .Height)
                                    Dim myStr() As String
                                    ' myStr holds the symbol and the value characters in reverse
                                    ' order. A three-character symbol takes three slots, one
                                    ' character each. Any other non-empty symbol takes one slot as
                                    ' a whole, and no symbol takes none.
                                    If .MoneySymbol <> "" Then
                                        Select Case .MoneySymbol.Length
                                            Case 3
                                                myStr = New String(.CuyValue.Length + 3 - 1) {}
                                            Case Else
                                                myStr = New String(.CuyValue.Length + 1 - 1) {}
                                        End Select
                                    Else
                                        myStr = New String(.CuyValue.Length - 1) {}
                                    End If
                                    Dim c As Integer = 0
                                    ' Slot c counts back from the end of the array, so the symbol
                                    ' lands at the top indices and CuyValue's characters fill
                                    ' downward. Example: symbol "¥" and CuyValue "12345" give
                                    ' myStr = 5, 4, 3, 2, 1, ¥ from index 0 to 5. With a symbol
                                    ' but an empty CuyValue, the slots stay unset.
                                    While (c < myStr.Length)        '包括金额符号和值
                                        If .MoneySymbol <> "" Then
                                            If .CuyValue <> "" Then
                                                Select Case .MoneySymbol.Length
                                                    Case 3
                                                        If c = 0 Then
                                                            myStr(myStr.Length - c - 1) = Microsoft.VisualBasic.Left(.MoneySymbol, 1)
                                                        ElseIf c = 1 Then
                                                            myStr(myStr.Length - c - 1) = Mid(.MoneySymbol, 2, 1)
                                                        ElseIf c = 2 Then
                                                            myStr(myStr.Length - c - 1) = Microsoft.VisualBasic.Right(.MoneySymbol, 1)
                                                        Else
                                                            myStr(myStr.Length - c - 1) = .CuyValue(c - 3).ToString
                                                        End If
                                                    Case Else
                                                        If c = 0 Then
                                                            myStr(myStr.Length - c - 1) = .MoneySymbol
                                                        Else
                                                            myStr(myStr.Length - c - 1) = .CuyValue(c - 1).ToString
                                                        End If
                                                End Select
                                            End If
                                        Else
                                            myStr(myStr.Length - c - 1) = .CuyValue(c).ToString
                                        End If
                                        ' Only the increment of c matters; the result of Math.Max
                                        ' is discarded. The same pattern advances every other
                                        ' counter below.
                                        Math.Max(Threading.Interlocked.Increment(c), c - 1)
                                    End While
                                    ' At most two rows are drawn: row 0 is the caption strip and
                                    ' row 1 the digit row. Starting at row 1 when ShowLabel is
                                    ' False drops the strip and lets the digits use almost the
                                    ' full height.
                                    Dim row As Integer = 0  '确定边框是在标签的上下还是标签的前面
                                    If .ShowLabel = True Then
                                        row = 0
                                    Else
                                        row = 1
                                    End If
                                    While (row < myWidth)
                                        If row = 0 Then
                                            Dim col As Integer = 0
                                            ' Captions are drawn only when borders are printed.
                                            ' Column col shows entry SetTop + col of the
                                            ' comma-separated AcctStr in a 15-pixel-high outlined
                                            ' cell. An AcctStr with fewer than SetUp + 1 entries
                                            ' throws and ends the page.
                                            If .PrintBorderStyle = True Then
                                                While (col < myHeight)
                                                    Dim myPoint As New Point(col * FolderCellWidth + rect.X, row * folderWidth + rect.Y)
                                                    Dim myRect As New Rectangle(myPoint.X, myPoint.Y, FolderCellWidth, folderWidth)
                                                    ev.Graphics.DrawRectangle(Pens.Black, myRect)
                                                    Dim CuySTR() As String = AcctStr.Split(",")
                                                    Dim ee As New ArrayList
                                                    If .SetTop > .SetUp Then Exit Sub
                                                    For j As Integer = .SetTop To .SetUp
                                                        ee.Add(CuySTR(j))
                                                    Next
                                                    ' String.Format with no arguments still parses the
                                                    ' caption as a format string, so a brace in a
                                                    ' caption must be doubled or the call throws.
                                                    Dim StrAcct As String = String.Format(ee(col))
                                                    ev.Graphics.DrawString(StrAcct, .Fonts, New SolidBrush(.ForeColors), myRect, AcctFormat)
                                                    Math.Max(Threading.Interlocked.Increment(col), col - 1)
                                                End While
                                            End If
                                        Else
                                            Dim col As Integer = 0
                                            While (col < myHeight)
                                                Dim myPoint As Point
                                                Dim myRect As Rectangle
                                                ' With the caption strip hidden, digit cells start
                                                ' at the control's top and span Height − 1.
                                                ' Otherwise they start 15 pixels lower and span
                                                ' Height − 16.
                                                If .ShowLabel = False Then  '不显示标签【去掉样式】
                                                    myPoint = New Point(col * FolderCellWidth + rect.X, rect.Y)
                                                    myRect = New Rectangle(myPoint.X, myPoint.Y, FolderCellWidth, folderHeight + folderWidth)
                                                Else    '显示标签【去掉样式】
                                                    myPoint = New Point(col * FolderCellWidth + rect.X, row * folderWidth + rect.Y)
                                                    myRect = New Rectangle(myPoint.X, myPoint.Y, FolderCellWidth, folderHeight)
                                                End If
                                                ' Without borders the outline is drawn with a
                                                ' transparent pen, so only the characters appear.
                                                If .PrintBorderStyle = False Then
                                                    ev.Graphics.DrawRectangle(Pens.Transparent, myRect)
                                                Else
                                                    ev.Graphics.DrawRectangle(Pens.Black, myRect)
                                                End If
                                                Try
                                                    ' Column col shows myStr(myHeight − col − 1), which
                                                    ' right-aligns the value. In the example above with
                                                    ' 10 cells, columns 0 to 3 index past the array and
                                                    ' stay blank through the empty Catch, column 4 shows
                                                    ' ¥, and columns 5 to 9 show 1 to 5. A value with
                                                    ' more characters than cells loses its leftmost
                                                    ' ones.
                                                    ev.Graphics.DrawString(myStr(myHeight - col - 1), .Fonts, New SolidBrush(.ForeColors), myRect, AcctFormat)
                                                Catch
                                                End Try
                                                Math.Max(Threading.Interlocked.Increment(col), col - 1)
                                            End While
                                        End If
                                        Math.Max(Threading.Interlocked.Increment(row), row - 1)
                                    End While
                                End With

                            Case "Split"    '数字
                                If isPrint = False Then Continue For
                                ' Split draws one character per cell. Each cell is divided into a
                                ' left part for a digit or prefix and a right part for a caption.
                                ' When FTypes is non-zero, FCellCount sets the cell count and
                                ' captions come from FDefinedLable. Otherwise the count and
                                ' captions follow FMaxDigit and FMinDigit as in Currency.
                                Dim Spd As New AcctSplit
                                With Spd
                                    .Left = x - nMarginLeft    '每个都减去边框距
                                    .Top = y - nMarginTop
                                    .Width = width
                                    .Height = height
                                    .Fonts = font
                                    ' Prefix style codes use the same 0/1/2/4/8 mapping, and an
                                    ' unmapped code reuses the previous PrefixFontStir.
                                    Select Case vNes(rowsL(i).Item("FPrefixFontStyle")) '字形
                                        Case 1
                                            PrefixFontStir = FontStyle.Bold
                                        Case 2
                                            PrefixFontStir = FontStyle.Italic
                                        Case 0
                                            PrefixFontStir = FontStyle.Regular
                                        Case 8
                                            PrefixFontStir = FontStyle.Strikeout
                                        Case 4
                                            PrefixFontStir = FontStyle.Underline
                                    End Select
                                    ' Unlike the main font, the prefix font has no fallback when
                                    ' its name and size are empty; both go straight to the Font
                                    ' constructor.
                                    .PrefixFont = New Font(Nes(rowsL(i).Item("FPrefixFontName")), CSng(vNes(rowsL(i).Item("FPrefixFontSize"))), PrefixFontStir)
                                    .SetTop = vNes(rowsL(i).Item("FMaxDigit"))      '组起始日
                                    .SetUp = vNes(rowsL(i).Item("FMinDigit"))       '组截止日
                                    ' These four colours go directly to Color.FromArgb, without
                                    ' the 0-means-black rule used for the main text.
                                    .ForeColors = Color.FromArgb(vNes(rowsL(i).Item("FForeColors")))          '字体颜色
                                    .BackColors = Color.FromArgb(vNes(rowsL(i).Item("FBackColors")))
                                    .MForeColors = Color.FromArgb(vNes(rowsL(i).Item("FMForeColors")))
                                    .MBackColors = Color.FromArgb(vNes(rowsL(i).Item("FMBackColors")))
                                    .AllPrefix = Nes(rowsL(i).Item("FAllPrefix"))    '全部分组前缀
                                    .UserDefine = Nes(rowsL(i).Item("FDefinedLable"))
                                    .UserDefineCol = vNes(rowsL(i).Item("FCellCount"))
                                    .UserDefineChage = Not (vNes(rowsL(i).Item("FTypes")) = 0)
                                    .CustomString = Nes(rowsL(i).Item("FStrPrefix"))
                                    .AcctWidth = vNes(rowsL(i).Item("FEditWidth"))
                                    .IsPrint = isPrint
                                    .PrintBorderStyle = rowsL(i).Item("FIsPrintBorder")
                                    .FormatString(ddltext)
                                    .FExpression = Nes(rowsL(i).Item("FExpression")) '取值公式
                                End With
                                With Spd
                                    If .IsPrint = False Then Continue For
                                    Dim tmpRows As Integer      '解决多行输入的问题
                                    If .UserDefineChage = True Then
                                        tmpRows = .UserDefineCol    '指定列4
                                    Else
                                        tmpRows = .SetUp - .SetTop + 1    '输入数字的位数
                                    End If
                                    Dim columns As Integer = tmpRows
                                    Dim AcctFormat As New StringFormat
                                    AcctFormat.LineAlignment = StringAlignment.Center
                                    AcctFormat.Alignment = StringAlignment.Center
                                    Dim folderHeight As Integer = .Height
                                    ' As in Currency, the cell width is Width divided by the count
                                    ' and converted to Integer, so a count of 0 makes the
                                    ' conversion throw and ends the page.
                                    Dim folderCellWidth As Integer = .Width / tmpRows '每个单元格宽度
                                    Dim myheight As Integer = tmpRows
                                    Dim mywidth As Integer = 0
                                    Dim listUserDefine As String() = Nothing
                                    Dim strs() As String
                                    Dim gRect As New Rectangle(.Left - 1, .Top - 1, .Width, .Height)    '空格子
                                    Dim iCount As Integer
                                    ' At most one character per cell is used. iCount is the
                                    ' smaller of AcctString's length and the cell count, and only
                                    ' the first iCount characters are read.
                                    If .AcctString.Length > columns Then
                                        iCount = columns
                                    Else
                                        iCount = .AcctString.Length
                                    End If
                                    ' str stores the characters reversed, so index 0 holds the
                                    ' last character used.
                                    Dim str(iCount - 1) As String
                                    Dim s As String
                                    Dim n As Integer = 0
                                    ' User-defined mode copies the characters as they are.
                                    ' Otherwise each character is converted with CInt and
                                    ' formatted by Num_Str; a non-digit is logged and replaced by
                                    ' Num_Str(0, True).
                                    If .UserDefineChage = True Then '用户自定义
                                        Dim i2 As Integer = 0
                                        While i2 < iCount
                                            str(iCount - i2 - 1) = .AcctString(i2).ToString
                                            Math.Max(Threading.Interlocked.Increment(i2), i2 - 1)
                                        End While
                                    Else '随金额右对齐
                                        ' For example, AcctString "305" with 5 cells gives iCount
                                        ' 3 and str = Num_Str(5), Num_Str(0), Num_Str(3).
                                        While n < iCount    '总数
                                            Try
                                                s = .Num_Str(CInt(.AcctString(n).ToString), True)
                                            Catch ex
                                                WriteErrorLogs(ex.ToString)
                                                s = .Num_Str(0, True)
                                            End Try
                                            str(iCount - n - 1) = s
                                            Math.Max(Threading.Interlocked.Increment(n), n - 1)
                                        End While
                                    End If
                                    '获取自定义的金额前缀的数组
                                    If .CustomString <> "" Then
                                        ' listUserDefine is str followed by one extra slot holding
                                        ' CustomString, so its length is iCount + 1. With no
                                        ' custom prefix it stays Nothing, and the prefix branches
                                        ' below are not entered.
                                        listUserDefine = New String(str.Length) {}
                                        str.CopyTo(listUserDefine, 0)
                                        listUserDefine(listUserDefine.Length - 1) = .CustomString
                                    End If
                                    While (mywidth < myheight)
                                        ' Each iteration draws one cell at mywidth × cell width,
                                        ' inside a rectangle shifted one pixel up and left from
                                        ' the control.
                                        Dim myPoint As New Point(mywidth * folderCellWidth + gRect.X, gRect.Y)
                                        Dim myRect As New Rectangle(myPoint.X, myPoint.Y, folderCellWidth, folderHeight)
                                        Dim ch As Char
                                        Dim data As String
                                        Dim signal As String
                                        Dim CuySTR() As String
                                        Dim acctlist As New ArrayList
                                        ' User-defined captions take one character of
                                        ' FDefinedLable per cell, padded with empty strings up to
                                        ' the cell count. Otherwise captions are AcctStr entries
                                        ' SetTop to SetUp, as in Currency. The list is rebuilt for
                                        ' every cell.
                                        If .UserDefineChage = True Then
                                            CuySTR = New String(.UserDefine.Length) {}
                                            '指定列 从0到列数
                                            For j As Integer = 0 To .UserDefine.Length - 1
                                                acctlist.Add(.UserDefine(j))
                                            Next
                                            signal = ""
                                            If columns > .UserDefine.Length Then
                                                For j As Integer = 0 To columns - acctlist.Count - 1
                                                    acctlist.Add(signal)
                                                Next
                                            End If
                                        Else
                                            CuySTR = AcctStr.Split(",")
                                            If .SetTop > .SetUp Then Exit Sub
                                            For j As Integer = .SetTop To .SetUp
                                                acctlist.Add(CuySTR(j))
                                            Next
                                        End If
                                        Dim StrAcct As String = String.Format(acctlist(mywidth))
                                        ' The cell is split at its midpoint moved right by
                                        ' CM_Pixel(AcctWidth, 96). recta on the left gets half the
                                        ' width plus that amount, and myRect2 on the right gets
                                        ' the rest. For example, a 40-pixel cell with CM_Pixel
                                        ' returning 4 gives a left part 24 wide and a right part
                                        ' 16 wide starting 24 pixels in. Convert.ToInt16 throws
                                        ' above 32767.
                                        Dim myRect2 As New Rectangle(myRect.X + Convert.ToInt16(Convert.ToDouble(myRect.Width / 2) + CM_Pixel(.AcctWidth, 96)), myRect.Y, Convert.ToInt16((Convert.ToDouble(myRect.Width / 2) - CM_Pixel(.AcctWidth, 96))), myRect.Height)
                                        Dim recta As New Rectangle(myRect.X, myRect.Y, Convert.ToInt16(Convert.ToDouble(myRect.Width / 2) + CM_Pixel(.AcctWidth, 96)), myRect.Height)
                                        ' Both background fills and the caption in the right part
                                        ' are drawn only when borders are printed. The caption
                                        ' uses the form's own Font, not the template font.
                                        If .PrintBorderStyle = True Then
                                            ev.Graphics.FillRectangle(New SolidBrush(.BackColors), myRect2)    '分前面的
                                            ev.Graphics.DrawString(StrAcct, Me.Font, New SolidBrush(.ForeColors), myRect2, AcctFormat)
                                            ev.Graphics.FillRectangle(New SolidBrush(.MBackColors), recta)  '自定义的
                                        End If
                                        ' Digits and prefixes go into the left part. Any index
                                        ' outside the lists throws and is swallowed by the empty
                                        ' Catch, which is how cells left of the value end up
                                        ' blank.
                                        Try
                                            If .CustomString <> "" Then
                                                ' With AllPrefix, both lists are listUserDefine
                                                ' followed by CustomString repeated (columns −
                                                ' length + 1) times. Every cell left of the digits
                                                ' shows the prefix in PrefixFont and black, and
                                                ' digit cells use Fonts and MForeColors. Example: 5
                                                ' cells and 3 digits give a list length of 4;
                                                ' columns 0 and 1 show the prefix and columns 2 to 4
                                                ' the digits.
                                                If .AllPrefix Then
                                                    Dim listForecolor As New ArrayList
                                                    Dim listPrefix As New ArrayList
                                                    For n = 0 To listUserDefine.Length - 1
                                                        listForecolor.Add(listUserDefine(n))
                                                        listPrefix.Add(listUserDefine(n))
                                                    Next
                                                    For n = 0 To columns - listUserDefine.Length
                                                        listForecolor.Add(.CustomString)
                                                        listPrefix.Add(.CustomString)
                                                    Next
                                                    If mywidth <= columns - listUserDefine.Length Then
                                                        ev.Graphics.DrawString(listPrefix(columns - mywidth - 1), .PrefixFont, Brushes.Black, recta, AcctFormat)
                                                    Else
                                                        ev.Graphics.DrawString(listForecolor(columns - mywidth - 1), .Fonts, New SolidBrush(.MForeColors), recta, AcctFormat)
                                                    End If
                                                Else
                                                    ' Without AllPrefix, the prefix appears once, in the
                                                    ' cell just left of the digits, and cells further
                                                    ' left index past listUserDefine and stay blank. In
                                                    ' the same example, column 0 is blank, column 1
                                                    ' shows the prefix and columns 2 to 4 the digits.
                                                    ' When the digits fill every cell, no prefix is
                                                    ' shown.
                                                    If mywidth = columns - listUserDefine.Length Then
                                                        ev.Graphics.DrawString(listUserDefine(listUserDefine.Length - 1), .PrefixFont, Brushes.Black, recta, AcctFormat)
                                                    Else
                                                        ev.Graphics.DrawString(listUserDefine(columns - mywidth - 1), .Fonts, New SolidBrush(.MForeColors), recta, AcctFormat)
                                                    End If
                                                End If
                                            Else
                                                ' Without a custom prefix the digits are
                                                ' right-aligned. With 5 cells and a str of length 3,
                                                ' columns 0 and 1 index past str and stay blank, and
                                                ' columns 2 to 4 show the digits in their original
                                                ' order.
                                                ev.Graphics.DrawString(str(columns - mywidth - 1), .Fonts, New SolidBrush(.MForeColors), recta, AcctFormat)
                                            End If
                                        Catch
                                        End Try
                                        Math.Max(Threading.Interlocked.Increment(mywidth), mywidth - 1)
                                    End While
                                End With

                            ' PassWord prints the mapped value as plain text, left-aligned,
                            ' wrapped and clipped to the control rectangle.
                            Case "PassWord"
                                If isPrint = False Then Continue For
                                Dim strFomat As New StringFormat
                                Dim rect As New RectangleF(x - nMarginLeft, y - nMarginTop, width, height)
                                strFomat.Alignment = StringAlignment.Near
                                ev.Graphics.DrawString(ddltext, font, FcBrush, rect, strFomat)
                            Case "QRCode" '二维码
                                If isPrint = False Then Continue For
                                If ddltext.Trim = "" Then Continue For
                                Dim qrCode As MultiFormatWriter = New MultiFormatWriter()
                                ' The QR matrix is requested at the control size plus the text
                                ' length in each direction: a 100 by 80 control with 20 characters
                                ' asks for 120 by 100. The bitmap is then scaled back to the
                                ' control's width and height when drawn, and disposed afterwards.
                                ' Blank values draw nothing.
                                Dim imges As Bitmap = qrCode.toBitmap(qrCode.encode(ddltext, BarcodeFormat.QR_CODE, width + ddltext.Length, height + ddltext.Length))
                                If imges Is Nothing Then
                                Else
                                    ev.Graphics.DrawImage(imges, x - nMarginLeft, y - nMarginTop, width, height)
                                    imges.Dispose()
                                End If
                        End Select
                    End If
                Next
            Next
            '未授权时打印的提示
            If CheckSoftDog() = False Then
                ' When CheckSoftDog returns False, a 55-point notice is centred over the whole
                ' page area, at the same origin as the background. It is drawn after the mapped
                ' controls, so it covers them, and the second pass then draws on top of it.
                Dim sf As New StringFormat
                Dim tipFont As Font = New Font("宋体", 55)
                Dim PrintText As String = "本软件未授权"
                Dim rect As New Rectangle(-nMarginLeft, -nMarginTop, _ImgWidth, _ImgHeight)
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                ev.Graphics.DrawString(PrintText, tipFont, New SolidBrush(Color.Black), rect, sf)
            End If
            ' Pass two walks the line, rectangle, image and label rows without consulting the
            ' field map or drv, so these print from the template alone. Positions get the same +1
            ' but no _offSet. Fonts, colours and unmapped style codes are resolved as in pass one.
            For i = 0 To rowsI.Length - 1
                x = vNes(rowsI(i).Item("FLeft")) + 1              '起点
                y = vNes(rowsI(i).Item("FTop")) + 1            '起点
                width = vNes(rowsI(i).Item("FWidth")) + 1          '宽度
                height = vNes(rowsI(i).Item("FHeight")) + 1        '高度
                isPrint = Nes(rowsI(i).Item("FIsPrint"))          '打印
                ftype = Nes(rowsI(i).Item("FType"))   '类型
                linecolor = vNes(rowsI(i).Item("FLineColor"))
                lineWidth = vNes(rowsI(i).Item("FLineWidth"))
                linetype = vNes(rowsI(i).Item("FLineType"))
                ls_fontName = Nes(rowsI(i).Item("FFontName"))     '字体
                ln_fontSize = vNes(rowsI(i).Item("FFontSize"))    '字号
                fcolor = vNes(rowsI(i).Item("FForeColors"))       '字体颜色
                FfontStyle = vNes(rowsI(i).Item("FFontStyle"))    '字形
                If ls_fontName = "" And ln_fontSize = 0.0 Then
                    font = New Font("宋体", 9)
                Else
                    Select Case FfontStyle
                        Case 1
                            FFontStir = FontStyle.Bold
                        Case 2
                            FFontStir = FontStyle.Italic
                        Case 0
                            FFontStir = FontStyle.Regular
                        Case 8
                            FFontStir = FontStyle.Strikeout
                        Case 4
                            FFontStir = FontStyle.Underline
                    End Select
                    font = New Font(Nes(rowsI(i).Item("FFontName")), ln_fontSize, FFontStir)       '字体
                End If
                If fcolor = 0 Then
                    FcBrush = Brushes.Black
                Else
                    FcBrush = New SolidBrush(Color.FromArgb(fcolor))
                End If
                Select Case ftype
                    Case "Label"
                        If isPrint = False Then Continue For
                        ' Here every printable Label is centred both ways regardless of
                        ' FAlignType, and prints FLabText.
                        Dim rf As New RectangleF(x - nMarginLeft, y - nMarginTop, width, height)           '控件的矩形
                        Dim cmButton As New StringFormat
                        cmButton.Alignment = StringAlignment.Center
                        cmButton.LineAlignment = StringAlignment.Center
                        ev.Graphics.DrawString(Nes(rowsI(i).Item("FLabText")), font, FcBrush, rf, cmButton)
                        If Nes(rowsI(i).Item("FIsPrintBorder")) Then '控件的边框
                            Dim pencount As New Pen(Color.Black, 1.0F)
                            Select Case vNes(rowsI(i).Item("FLineType"))
                                Case 0
                                    pencount.DashStyle = Drawing2D.DashStyle.Solid
                                Case 1
                                    pencount.DashStyle = Drawing2D.DashStyle.Dash
                                Case 2
                                    pencount.DashStyle = Drawing2D.DashStyle.Dot
                                Case 3
                                    pencount.DashStyle = Drawing2D.DashStyle.DashDot
                                Case 4
                                    pencount.DashStyle = Drawing2D.DashStyle.DashDotDot
                            End Select
                            ev.Graphics.DrawRectangle(pencount, x - nMarginLeft, y - nMarginTop, width, height)
                        End If

                    Case "Image"
                        If isPrint = False Then Continue For
                        ' The image is looked up by the numeric FImg value. A copy is drawn scaled
                        ' to the control size and disposed immediately; a Nothing result draws
                        ' nothing.
                        Dim img As Image = getBackImage(vNes(rowsI(i).Item("FImg")))    '图片
                        If img Is Nothing Then
                        Else
                            Dim ott As New Bitmap(img)
                            ev.Graphics.DrawImage(ott, x - nMarginLeft, y - nMarginTop, width, height)
                            ott.Dispose()
                        End If


                    Case "Line"
                        If isPrint = False Then Continue For
                        ' The pen colour is FLineColor passed directly to Color.FromArgb, so a
                        ' stored 0 gives a transparent pen. FLineWidth sets the pen width, and the
                        ' dash codes 0 to 4 match the border codes.
                        Dim PenC As New Pen(Color.FromArgb(linecolor), lineWidth)
                        Select Case linetype
                            Case 0
                                PenC.DashStyle = Drawing2D.DashStyle.Solid
                            Case 1
                                PenC.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2
                                PenC.DashStyle = Drawing2D.DashStyle.Dot
                            Case 3
                                PenC.DashStyle = Drawing2D.DashStyle.DashDot
                            Case 4
                                PenC.DashStyle = Drawing2D.DashStyle.DashDotDot
                        End Select
                        ' For a Line, FWidth and FHeight hold the end point, not a size: both ends
                        ' get +1 and the same margin shift. For example, FLeft 9, FTop 19, FWidth
                        ' 199 and FHeight 19 draw a horizontal line from (10, 20) to (200, 20) in
                        ' preview.
                        ev.Graphics.DrawLine(PenC, x - nMarginLeft, y - nMarginTop, width - nMarginLeft, height - nMarginTop)
                    Case "Retangle"
                        If isPrint = False Then Continue For
                        Dim PenC As New Pen(Color.FromArgb(linecolor), lineWidth)
                        Select Case linetype
                            Case 0
                                PenC.DashStyle = Drawing2D.DashStyle.Solid
                            Case 1
                                PenC.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2
                                PenC.DashStyle = Drawing2D.DashStyle.Dot
                            Case 3
                                PenC.DashStyle = Drawing2D.DashStyle.DashDot
                            Case 4
                                PenC.DashStyle = Drawing2D.DashStyle.DashDotDot
                        End Select
                        ' Because of the +1 added above, the rectangle's outline is one pixel
                        ' wider and taller than the stored size.
                        ev.Graphics.DrawRectangle(PenC, x - nMarginLeft, y - nMarginTop, width, height)
                End Select

            Next
        Catch ex As Exception
            ' The exception is logged before the message with code 89024 is shown. Drawing stops
            ' at the failing control, and whatever was already drawn stays on the page.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89024", "打印出错。", "")
        End Try
    End Sub

End Class
