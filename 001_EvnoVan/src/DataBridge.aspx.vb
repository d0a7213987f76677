' Renders one page of a template-driven form into the Graphics of a PrintPageEventArgs, for either
' a preview or a real print. The layout comes from the S_PartProperty rows of the current note,
' and the values come from the bound row drv. The grid dgFieldMap pairs a data column (cell 0)
' with a template element name (cell 1). A first pass draws the mapped data elements: dates,
' drop-downs, edit text, check marks, labels, digit-column currency and split fields, passwords
' and QR codes, each moved into page space by shared offsets. A second pass then draws the note's
' label, image, line and rectangle elements whether or not they are mapped. The preview flag
' decides the offsets, whether the background is painted and whether auto numbers are recorded.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports CommonClass.ModCommon
Imports System.Data.OleDb
Imports com.google.zxing
Imports System.Drawing.Drawing2D
Imports ADODB
Imports System.Data.SqlClient
Imports System.Printing
Imports System.EventArgs
Imports DotNetPrint
Imports System.Data.OracleClient

Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws one page into ev; _PrintView True means preview. It returns early unless dsTemplate,
    ''' ev, dsData and drv are all set. Any exception is logged and shown rather than rethrown, so a
    ''' failing page stays partly drawn.
    ''' </summary>
    Private Sub CreatePrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal _PrintView As Boolean)
        Try

            ' These variables live for the whole call. A style code outside the handled values
            ' keeps the style chosen for an earlier element, or Regular (the enum's zero) if no
            ' element has set one yet.
            Dim defaultFontStyle As FontStyle
            ' isUser is assigned only in the shapes pass, which runs later. Labels drawn in the
            ' mapped pass therefore see its initial False and print their FLabText.
            Dim isUser As Boolean
            Dim _leftString As Integer
            Dim dateFontStyle As FontStyle
            Dim edit_value, CuyFormat As String
            Dim textTop As Integer
            Dim textWidth As Integer
            Dim textHeight As Integer
            Dim isPrint As Boolean
            Dim isAutoZoom As Boolean
            Dim isAutoFit As Boolean
            Dim FontName As String
            Dim FontSize As Single
            Dim iFontStyle As Integer
            Dim forecolor As Integer
            Dim printType As String
            Dim outLineType As Integer
            Dim outLineWidth As Integer
            Dim borderStyle As Integer
            Dim BackgroundImage As System.Drawing.Image
            Dim offsetX As Integer
            Dim offsetY As Integer
            Dim editFont As Font
            Dim Editforecolors As System.Drawing.Brush

            Dim sGuid As String

            sGuid = ""

            ' With no template loaded, nothing is drawn and no page setup happens.
            If dsTemplate Is Nothing Then Exit Sub

            If ev Is Nothing Then Exit Sub
            ' Page setup through Fun.PrintSetingVH runs before the data checks, so it still
            ' happens when dsData or drv is missing and the page is left blank.
            Fun.PrintSetingVH(ev, _ImgWidth, _ImgHeight, _PrintView, "")

            If dsData Is Nothing Then Exit Sub
            If drv Is Nothing Then Exit Sub

            ' The element list is re-read from the template connection on every page. Only
            ' non-deleted rows of the current note are used, and single quotes in the note ID are
            ' doubled so the value stays inside the SQL string literal.
            Dim dsTexts As DataTable = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(Fun.NoteID, "'", "''") & "'", ConnType.Template, True).Tables(0)

            Dim MoneyNumber As String
            edit_value = ""
            CuyFormat = ""
            iFontStyle = 0
            MoneyNumber = ""
            printType = ""

            ' Preview draws at template coordinates. A real print shifts everything by the margin
            ' start minus Fun._X / Fun._Y, and vertically also by _offSet. Example:
            ' MarginBounds.Left 100 and Fun._X 20 give offsetX 80, so an element with FLeft 199
            ' (200 after the +1 below) is drawn at x 120.
            If _PrintView Then offsetX = 0 : offsetY = 0 Else offsetX = ev.MarginBounds.Left - Fun._X : offsetY = ev.MarginBounds.Top - Fun._Y - _offSet

            ' The background is always painted in preview, but on paper only when _PrintBackImg is
            ' 0. It is placed at minus the offsets so that it lines up with template position 0,0.
            If _PrintView Or _PrintBackImg = 0 Then
                If _BackImg Is Nothing Then
                    ' With no background image, the page area is filled with _BackColor read as a
                    ' packed ARGB integer.
                    Dim OB As SolidBrush = New SolidBrush(Color.FromArgb(_BackColor))
                    ev.Graphics.FillRectangle(OB, -offsetX, -offsetY, _ImgWidth, _ImgHeight)
                Else
                    ev.Graphics.DrawImage(_BackImg, -offsetX, -offsetY, _ImgWidth, _ImgHeight)
                End If
            End If

            ' Data elements are everything except lines, rectangles and images. Labels are
            ' included here, so a label that is mapped in the grid is drawn here and again in the
            ' shapes pass.
            Dim _textView() As System.Data.DataRow = dsTexts.Select("FType Not In ('Line','Retangle','Image')")
            ' This is the shapes-pass list. Labels are included so that unmapped ones still print.
            Dim _otherView() As System.Data.DataRow = dsTexts.Select("FType In ('Line','Retangle','Image','Label')")

            ' The grid drives this pass, not the template. An element with no grid row is never
            ' drawn here, and an element named in several rows is drawn once per row.
            For i As Integer = 0 To dgFieldMap.RowCount - 1
                ' edit_value is reset once per grid row, not once per matched element.
                edit_value = ""

                Dim drvName As String = dgFieldMap.Rows(i).Cells(0).Value
                Dim editName As String = dgFieldMap.Rows(i).Cells(1).Value

                For k As Integer = 0 To _textView.Length - 1
                    ' Names must match exactly; an element whose name differs in case or spacing
                    ' is skipped.
                    If editName = Fun.Nes(_textView(k)("FName")) Then

                        ' Every stored coordinate and size is increased by one pixel. Tops in this
                        ' pass also get _offSet, which the shapes pass does not add.
                        _leftString = CInt(Fun.vNes(_textView(k)("FLeft"))) + 1
                        textTop = CInt(Fun.vNes(_textView(k)("FTop"))) + 1 + _offSet
                        textWidth = CInt(Fun.vNes(_textView(k)("FWidth"))) + 1
                        textHeight = CInt(Fun.vNes(_textView(k)("FHeight"))) + 1
                        sGuid = Fun.Nes(_textView(k)("FGuid"))

                        ' A missing or unreadable data column is only logged. edit_value then
                        ' keeps its current value (empty for the first match of this row), and the
                        ' element is still drawn.
                        Try
                            If drvName <> "" Then
                                edit_value = Fun.Nes(drv.Item(drvName))
                            End If
                        Catch o As Exception
                            WriteErrorLogs(o.ToString)
                        End Try

                        ' These flags come back from Fun.Nes and are converted implicitly to
                        ' Boolean. A value the conversion rejects throws, which ends the page
                        ' through the outer handler.
                        isPrint = Fun.Nes(_textView(k)("FIsPrint"))
                        isAutoZoom = Fun.Nes(_textView(k)("FIsFontAutoZoom"))
                        isAutoFit = Fun.Nes(_textView(k)("FIsFontAutoFit"))
                        FontName = Fun.Nes(_textView(k)("FFontName"))
                        FontSize = Fun.vNes(_textView(k)("FFontSize"))
                        iFontStyle = Fun.vNes(_textView(k)("FFontStyle"))
                        forecolor = Fun.vNes(_textView(k)("FForeColors"))
                        CuyFormat = Fun.Nes(_textView(k)("FAlignType"))
                        printType = Fun.Nes(_textView(k)("FType"))
                        ' The fallback font (宋体, 9 pt) is used only when both the name and the
                        ' size are missing. A name without a size, or a size without a name, goes
                        ' to the Font constructor unchanged.
                        If FontName = "" And FontSize = 0 Then
                            editFont = New Font("宋体", 9)
                        Else
                            ' Each style code is a single flag: 1 bold, 2 italic, 0 regular, 8
                            ' strikeout, 4 underline. Combined codes such as 3 match no case.
                            Select Case iFontStyle
                                Case 1
                                    defaultFontStyle = FontStyle.Bold
                                Case 2
                                    defaultFontStyle = FontStyle.Italic
                                Case 0
                                    defaultFontStyle = FontStyle.Regular
                                Case 8
                                    defaultFontStyle = FontStyle.Strikeout
                                Case 4
                                    defaultFontStyle = FontStyle.Underline
                            End Select
                            editFont = New Font(FontName, FontSize, defaultFontStyle)
                        End If
                        ' A colour of 0 means black. Any other value is a packed ARGB integer
                        ' whose top byte is the alpha. For example, &HFF0000FF is opaque blue,
                        ' while a value with a zero top byte draws nothing visible.
                        If forecolor = 0 Then
                            Editforecolors = Brushes.Black
                        Else
                            Editforecolors = New SolidBrush(Color.FromArgb(forecolor))
                        End If

                        ' Each branch starts with its own FIsPrint check. Continue For inside a
                        ' branch moves on to the next template element, not to the next grid row.
                        Select Case printType  '标签类型

                            Case "Date"
                                '------------------------------------日期类型---------------------------------------------------
                                If Not isPrint Then Continue For
                                ' The Dates control is used only as a layout holder. Its labels
                                ' supply the texts, sizes and visibility drawn below, and the
                                ' control is hidden at the end.
                                Dim myDate As Dates
                                myDate = New Dates(False)

                                Dim _tempFS As StringFormat
                                Dim lblTop As Integer
                                Dim lblYLeft As Integer
                                Dim lblMLeft, lblDLeft, leftMonth, leftMonth1, leftDay As Integer

                                _tempFS = New StringFormat
                                Dim dateArr() As String
                                ' Values must be year-month-day separated by "-". An empty value,
                                ' or one without both dashes, draws nothing.
                                If edit_value = "" Then Continue For
                                ' The first three parts become year, month and day as text; any
                                ' further parts are ignored.
                                dateArr = edit_value.Split("-")
                                If dateArr.Length > 2 Then
                                    With myDate
                                        .year = dateArr(0)
                                        .month = dateArr(1)
                                        .day = dateArr(2)
                                        .Width = textWidth
                                        .Height = textHeight
                                        .FFonts = editFont
                                        .dateformat = Fun.vNes(_textView(k)("FFormatVal"))
                                        .datemode = Fun.vNes(_textView(k)("FDateType"))
                                        .tagmode = Fun.vNes(_textView(k)("FLabFormat"))
                                        .showtag = _textView(k)("FIsLabCol")

                                        ' The three value widths come from the template. The
                                        ' lblYear, lblMonth and lblDay widths used in the layout
                                        ' are whatever the Dates control holds.
                                        .lblShowYear.Width = Fun.vNes(_textView(k)("FDYearWidth"))
                                        .lblShowMonth.Width = Fun.vNes(_textView(k)("FDMonthWidth"))
                                        .lblShowDay.Width = Fun.vNes(_textView(k)("FDDayWidth"))

                                        ' A month width of exactly 15 hides both the month value
                                        ' and its label, which leaves a year-and-day layout.
                                        If .lblShowMonth.Width = 15 Then .lblShowMonth.Visible = False : .lblMonth.Visible = False

                                        ' Parts are placed left to right, each starting where the
                                        ' previous one ends. Example: left 10, year width 40, year
                                        ' label 15, month 20, month label 15, day 20 give the year
                                        ' at 10, year label at 50, month at 65, month label at 85,
                                        ' day at 100 and day label at 120. With the month hidden,
                                        ' the day starts at 50 + 15 = 65 and its label at 85.
                                        lblTop = textTop - offsetY
                                        lblYLeft = _leftString - offsetX
                                        leftMonth = lblYLeft + .lblShowYear.Width
                                        If .lblShowMonth.Visible Then
                                            leftDay = leftMonth + .lblYear.Width
                                            leftMonth1 = leftDay + .lblShowMonth.Width
                                            lblMLeft = leftMonth1 + .lblMonth.Width
                                            lblDLeft = lblMLeft + .lblShowDay.Width
                                        Else
                                            lblMLeft = leftMonth + .lblMonth.Width
                                            lblDLeft = lblMLeft + .lblShowDay.Width
                                        End If

                                        _tempFS.Alignment = StringAlignment.Center
                                        _tempFS.LineAlignment = StringAlignment.Center
                                        editFont = .FFonts

                                        ' Each rectangle uses its own part's height from the
                                        ' control, and the centred StringFormat places the text in
                                        ' the middle both ways.
                                        Dim lblShowYearRect As New RectangleF(lblYLeft, lblTop, .lblShowYear.Width, .lblShowYear.Height)
                                        Dim lblYear1Rect As New RectangleF(leftMonth, lblTop, .lblYear.Width, .lblYear.Height)
                                        Dim lblShowMonthRect As New RectangleF(leftDay, lblTop, .lblShowMonth.Width, .lblShowMonth.Height)
                                        Dim lblMonthRect As New RectangleF(leftMonth1, lblTop, .lblMonth.Width, .lblMonth.Height)
                                        Dim lblShowDayRect As New RectangleF(lblMLeft, lblTop, .lblShowDay.Width, .lblShowDay.Height)
                                        Dim lblDayRect As New RectangleF(lblDLeft, lblTop, .lblDay.Width, .lblDay.Height)

                                        ' Only visible parts are drawn. The month rectangles are
                                        ' still computed when the month is hidden, but they are
                                        ' not used.
                                        If .lblShowYear.Visible Then ev.Graphics.DrawString(.lblShowYear.Text, editFont, Editforecolors, lblShowYearRect, _tempFS)
                                        If .lblYear.Visible Then ev.Graphics.DrawString(.lblYear.Text, editFont, Editforecolors, lblYear1Rect, _tempFS)
                                        If .lblShowMonth.Visible Then ev.Graphics.DrawString(.lblShowMonth.Text, editFont, Editforecolors, lblShowMonthRect, _tempFS)
                                        If .lblMonth.Visible Then ev.Graphics.DrawString(.lblMonth.Text, editFont, Editforecolors, lblMonthRect, _tempFS)
                                        If .lblShowDay.Visible Then ev.Graphics.DrawString(.lblShowDay.Text, editFont, Editforecolors, lblShowDayRect, _tempFS)
                                        If .lblDay.Visible Then ev.Graphics.DrawString(.lblDay.Text, editFont, Editforecolors, lblDayRect, _tempFS)
                                        .Visible = False
                                    End With
                                End If
                            Case "DropDown"
                                '------------------------------------下拉类型---------------------------------------------------
                                If Not isPrint Then Continue For
                                ' The drop-down control is never shown. Its label and text box
                                ' carry the value and the element size so that the font helpers
                                ' can measure against them.
                                Dim myMul As myDropDown
                                myMul = New myDropDown
                                With myMul
                                    .lblHideShow.Text = edit_value
                                    .txtContext.Text = edit_value
                                    Dim printReg As Rectangle
                                    ' The drawing box extends 3 px beyond the element's right and
                                    ' bottom edges.
                                    printReg = New Rectangle(_leftString - offsetX, textTop - offsetY, textWidth + 3, textHeight + 3)
                                    Dim ddssFont As StringFormat
                                    ddssFont = New StringFormat
                                    ddssFont = StringFormat.GenericTypographic
                                    ' CuyFormat is a two-character code built by concatenation, so
                                    ' 0 & 1 is "01". The first digit sets vertical placement and
                                    ' the second horizontal, each 0 near, 1 centre, 2 far.
                                    ' Example: "12" centres vertically and aligns right. A code
                                    ' matching no case keeps the format's existing alignment.
                                    Select Case CuyFormat
                                        Case 0 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 0 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 0 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 1 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 1 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 1 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 2 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Far
                                        Case 2 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Far
                                        Case 2 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Far
                                    End Select

                                    .lblHideShow.Width = textWidth
                                    .lblHideShow.Height = textHeight
                                    ' Auto-zoom takes precedence over auto-fit. With neither set,
                                    ' Fun.InsertNewLine breaks the text into lines for the
                                    ' element's size, and it is drawn in the template font.
                                    If isAutoZoom = True Then
                                        Dim testfont As Font
                                        ' setFont chooses a font from the element's width, height
                                        ' and text. The auto-fit branch instead passes the sized
                                        ' label and text box to setFontAutoFit, and
                                        ' Fun.ResetString reshapes the text against the same
                                        ' label.
                                        testfont = setFont(editFont, textWidth, textHeight, .lblHideShow.Text)
                                        ev.Graphics.DrawString(edit_value, testfont, Editforecolors, printReg, ddssFont)
                                    Else
                                        If isAutoFit Then
                                            Dim testfont As Font
                                            testfont = setFontAutoFit(editFont, .lblHideShow, .txtContext)
                                            ev.Graphics.DrawString(Fun.ResetString(edit_value, .lblHideShow), testfont, Editforecolors, printReg, ddssFont)
                                        Else
                                            ' The wrapped text overwrites edit_value, so a later
                                            ' element with the same name in this grid row would
                                            ' see the wrapped form.
                                            edit_value = Fun.InsertNewLine(edit_value, textWidth, textHeight, printType)
                                            ev.Graphics.DrawString(edit_value, editFont, Editforecolors, printReg, ddssFont)
                                        End If
                                    End If
                                End With
                            Case "Edit"
                                '------------------------------------文本类型---------------------------------------------------
                                If Not isPrint Then Continue For
                                Dim myMul As mEdits
                                myMul = New mEdits
                                With myMul
                                    ' An empty data value falls back to the element's fixed
                                    ' FLabText, so an Edit element can print static text.
                                    If edit_value = "" Then .context = Fun.Nes(_textView(k)("FLabText")) Else .context = edit_value
                                    .FAutoID = _textView(k)("FAutoID")

                                    .GID = sGuid
                                    ' Number formatting applies only when the control's text box
                                    ' holds non-blank text. The money conversion mode, big-number
                                    ' parameter, word flag, prefix and postfix are set first; then
                                    ' gChanges and choosePre run in that order. Any postfix is
                                    ' appended to the hidden label, which is the text that gets
                                    ' printed.
                                    If .rbMyTextBox.Text.Trim <> "" Then
                                        .moneyChangeMode = Fun.vNes(_textView(k)("FCuyChange"))
                                        .BigNumPara = Fun.vNes(_textView(k)("FPara"))
                                        .haveWord = Fun.iNes(_textView(k)("FWords"))
                                        .prefix = Fun.vNes(_textView(k)("FPre"))
                                        .postfix = Fun.Nes(_textView(k)("FSuf"))

                                        .gChanges()
                                        .choosePre()
                                        If .getPostfix <> "" Then .lblmyHideLabel.Text &= .getPostfix
                                    End If

                                    ' For auto-number elements, the text is replaced by the most
                                    ' recent value stored for this note and element GUID. The
                                    ' lookup uses the data connection, takes rows newest ID first,
                                    ' and doubles quotes in both keys.
                                    If .FAutoID Then
                                        Dim objDsAuto As DataSet
                                        Dim sqlWhere As String
                                        sqlWhere = "select ID,FNoteID,FGuid,sValue from S_AutoID where FNoteID='" & Replace(Fun.NoteID, "'", "''") & "' and FGuid='" & Replace(.GID, "'", "''") & "' order by ID DESC"
                                        objDsAuto = SelectRecord(sqlWhere, ConnType.DATA, True)

                                        If Not objDsAuto Is Nothing AndAlso objDsAuto.Tables(0).Rows.Count > 0 Then
                                            Dim sMAX As String
                                            ' The stored sValue is reversed before use; for
                                            ' example, "0321" becomes "1230". The result is passed
                                            ' to Fun.SetAutoID and becomes both the content and
                                            ' the printed label text. If no row exists, the
                                            ' content stays the data value or FLabText.
                                            sMAX = (StrReverse(Fun.Nes(objDsAuto.Tables(0).Rows(0).Item("sValue"))))
                                            Fun.SetAutoID(sMAX)
                                            .context = sMAX
                                            .lblmyHideLabel.Text = sMAX
                                        End If
                                        ' Only a real print records the current content through
                                        ' Fun.InsertAutoID; previews never add S_AutoID rows.
                                        If Not _PrintView Then
                                            Fun.InsertAutoID(Fun.NoteID, .GID, .context)
                                        End If

                                    End If
                                    Dim printReg As Rectangle
                                    printReg = New Rectangle(_leftString - offsetX, textTop - offsetY, textWidth + 3, textHeight + 3)
                                    .lblmyHideLabel.Width = textWidth
                                    .lblmyHideLabel.Height = textHeight
                                    Dim ddssFont As StringFormat
                                    ddssFont = New StringFormat
                                    ddssFont = StringFormat.GenericTypographic
                                    ' This uses the same two-digit alignment code as the drop-down
                                    ' branch.
                                    Select Case CuyFormat
                                        Case 0 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 0 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 0 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Near
                                        Case 1 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 1 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 1 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Center
                                        Case 2 & 1
                                            ddssFont.Alignment = StringAlignment.Center
                                            ddssFont.LineAlignment = StringAlignment.Far
                                        Case 2 & 0
                                            ddssFont.Alignment = StringAlignment.Near
                                            ddssFont.LineAlignment = StringAlignment.Far
                                        Case 2 & 2
                                            ddssFont.Alignment = StringAlignment.Far
                                            ddssFont.LineAlignment = StringAlignment.Far
                                    End Select
                                    ' Windows Forms labels use "&&" to show a single "&". It is
                                    ' collapsed here because DrawString with a default
                                    ' StringFormat prints ampersands literally.
                                    .lblmyHideLabel.Text = Replace(.lblmyHideLabel.Text, "&&", "&")
                                    If isAutoZoom = True Then
                                        Dim testfont As Font
                                        testfont = setFont(editFont, textWidth, textHeight, .lblmyHideLabel.Text)
                                        ev.Graphics.DrawString(.lblmyHideLabel.Text, testfont, Editforecolors, printReg, ddssFont)
                                    Else
                                        If isAutoFit Then
                                            Dim testfont As Font
                                            testfont = setFontAutoFit(editFont, .lblmyHideLabel, .rbMyTextBox)
                                            ' Auto-fit trims the text before reshaping it; the
                                            ' other two modes draw it untrimmed.
                                            ev.Graphics.DrawString(Fun.ResetString(.lblmyHideLabel.Text.Trim, .lblmyHideLabel), testfont, Editforecolors, printReg, ddssFont)
                                        Else
                                            edit_value = Fun.InsertNewLine(.lblmyHideLabel.Text, textWidth, textHeight, printType)
                                            ev.Graphics.DrawString(edit_value, editFont, Editforecolors, printReg, ddssFont)
                                        End If
                                    End If
                                End With
                            Case "Check"
                                '------------------------------------复选框类型---------------------------------------------------
                                If Not isPrint Then Continue For

                                ' Only "1" prints a check mark, at the element's top-left corner
                                ' in the template font. "0" draws an empty string and any other
                                ' value draws nothing, so both leave the box empty.
                                If edit_value = "1" Then
                                    ev.Graphics.DrawString("√", editFont, Editforecolors, _leftString - offsetX, textTop - offsetY)
                                ElseIf edit_value = "0" Then
                                    ev.Graphics.DrawString("", editFont, Editforecolors, _leftString - offsetX, textTop - offsetY)
                                End If

                                ' The border is a solid 1 px black rectangle at the element's
                                ' unpadded size.
                                If Fun.Nes(_textView(k)("FIsPrintBorder")) Then
                                    Dim outlinepen1 As New Pen(Color.Black, 1)
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.Solid
                                    ev.Graphics.DrawRectangle(outlinepen1, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                                End If
                            Case "Label"
                                '------------------------------------标签类型---------------------------------------------------
                                If Not isPrint Then Continue For

                                ' Unlike the drop-down and edit boxes, labels use the exact
                                ' element rectangle with no padding and a plain StringFormat.
                                Dim tmepRect As New RectangleF(_leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                                Dim labelFormat As StringFormat

                                labelFormat = New StringFormat
                                ' This uses the same two-digit alignment code as the drop-down
                                ' branch.
                                Select Case CuyFormat
                                    Case 0 & 0
                                        labelFormat.Alignment = StringAlignment.Near
                                        labelFormat.LineAlignment = StringAlignment.Near
                                    Case 0 & 1
                                        labelFormat.Alignment = StringAlignment.Center
                                        labelFormat.LineAlignment = StringAlignment.Near
                                    Case 0 & 2
                                        labelFormat.Alignment = StringAlignment.Far
                                        labelFormat.LineAlignment = StringAlignment.Near
                                    Case 1 & 1
                                        labelFormat.Alignment = StringAlignment.Center
                                        labelFormat.LineAlignment = StringAlignment.Center
                                    Case 1 & 0
                                        labelFormat.Alignment = StringAlignment.Near
                                        labelFormat.LineAlignment = StringAlignment.Center
                                    Case 1 & 2
                                        labelFormat.Alignment = StringAlignment.Far
                                        labelFormat.LineAlignment = StringAlignment.Center
                                    Case 2 & 1
                                        labelFormat.Alignment = StringAlignment.Center
                                        labelFormat.LineAlignment = StringAlignment.Far
                                    Case 2 & 0
                                        labelFormat.Alignment = StringAlignment.Near
                                        labelFormat.LineAlignment = StringAlignment.Far
                                    Case 2 & 2
                                        labelFormat.Alignment = StringAlignment.Far
                                        labelFormat.LineAlignment = StringAlignment.Far
                                End Select
                                If isUser Then
                                    ev.Graphics.DrawString(Fun.mUserName, editFont, Editforecolors, tmepRect, labelFormat)
                                Else
                                    ev.Graphics.DrawString(Fun.Nes(_textView(k)("FLabText")), editFont, Editforecolors, tmepRect, labelFormat)
                                End If

                                ' Border dash codes are 0 solid, 1 dash, 2 dot, 3 dash-dot and 4
                                ' dash-dot-dot. Other codes keep the pen's default solid line.
                                If Fun.Nes(_textView(k)("FIsPrintBorder")) Then
                                    Dim outlinepen1 As New Pen(Color.Black, 1)
                                    Select Case Fun.vNes(_textView(k)("FLineType"))
                                        Case 0
                                            outlinepen1.DashStyle = Drawing2D.DashStyle.Solid
                                        Case 1
                                            outlinepen1.DashStyle = Drawing2D.DashStyle.Dash
                                        Case 2
                                            outlinepen1.DashStyle = Drawing2D.DashStyle.Dot
                                        Case 3
                                            outlinepen1.DashStyle = Drawing2D.DashStyle.DashDot
                                        Case 4
                                            outlinepen1.DashStyle = Drawing2D.DashStyle.DashDotDot
                                    End Select
                                    ev.Graphics.DrawRectangle(outlinepen1, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                                End If
                            Case "Currency"
                                '------------------------------------货币类型---------------------------------------------------
                                If Not isPrint Then Continue For
                                Dim myCuy As AcctCuy
                                myCuy = New AcctCuy

                                With myCuy
                                    .Left = _leftString - offsetX
                                    .Top = textTop - offsetY
                                    .Width = textWidth
                                    .Height = textHeight
                                    .Fonts = editFont
                                    ' FMaxDigit feeds SetTop and FMinDigit feeds SetUp. Together
                                    ' they give the first and last indexes into the
                                    ' comma-separated place labels in AcctStr, and the column
                                    ' count SetUp - SetTop + 1.
                                    .SetTop = Fun.vNes(_textView(k)("FMaxDigit"))
                                    .SetUp = Fun.vNes(_textView(k)("FMinDigit"))
                                    ' Colour 0 again means black. The header and value text below
                                    ' use this colour, not the element's brush.
                                    .ForeColors = If(Fun.vNes(_textView(k)("FForeColor")) = 0, Color.Black, Color.FromArgb(Fun.vNes(_textView(k)("FForeColor"))))
                                    .ShowLabel = _textView(k)("FIsMoneyCol")
                                    .MoneySymbol = Fun.Nes(_textView(k)("FMoneySymbol"))
                                    .PrintBorderStyle = _textView(k)("FIsPrintBorder")
                                    .FormatString(edit_value)
                                    .FExpression = Fun.Nes(_textView(k)("FExpression"))
                                    .IsPrint = isPrint
                                End With
                                Dim tempAcct As AcctCuy
                                tempAcct = myCuy
                                With tempAcct
                                    If .IsPrint = True Then
                                        Dim acctLimit As Integer
                                        ' Example: SetTop 2 and SetUp 10 give 9 columns. A 181 px
                                        ' wide element then gets widthEach 181 / 9 = 20.1, stored
                                        ' as 20 in the Integer.
                                        acctLimit = .SetUp - .SetTop + 1
                                        Dim _tempFS As New StringFormat
                                        _tempFS.LineAlignment = StringAlignment.Center
                                        _tempFS.Alignment = StringAlignment.Center
                                        ' The top 15 px hold the place-label header row; the value
                                        ' row gets the rest of the height less 1 px.
                                        Dim numHeight As Integer = 15
                                        Dim bodyHeight As Integer = .Height - numHeight - 1
                                        Dim widthEach As Integer = .Width / acctLimit
                                        Dim countColumn As Integer = acctLimit
                                        Dim countRow As Integer = 2
                                        Dim acctRect As New Rectangle(.Left, .Top, .Width, .Height)
                                        Dim acctDatas As Integer
                                        ' The cell sequence is the money symbol followed by the
                                        ' characters of CuyValue. A three-character symbol takes
                                        ' three cells; any other non-empty symbol takes a single
                                        ' cell as a whole.
                                        If .MoneySymbol <> "" Then
                                            Select Case .MoneySymbol.Length
                                                Case 3
                                                    acctDatas = .CuyValue.Length + 3
                                                Case Else
                                                    acctDatas = .CuyValue.Length + 1
                                            End Select
                                        Else
                                            acctDatas = .CuyValue.Length
                                        End If
                                        ' The sequence is stored reversed: cell i3 goes to index
                                        ' acctDatas - i3 - 1, so index 0 holds the last value
                                        ' character.
                                        Dim acctDataString(acctDatas - 1) As String
                                        For i3 As Integer = 0 To acctDatas - 1
                                            If .MoneySymbol <> "" Then
                                                ' With a symbol but an empty CuyValue, no cell is
                                                ' filled and the array keeps Nothing entries.
                                                If .CuyValue <> "" Then
                                                    Select Case .MoneySymbol.Length
                                                        Case 3
                                                            If i3 = 0 Then
                                                                acctDataString(acctDatas - i3 - 1) = Left(.MoneySymbol, 1)
                                                            ElseIf i3 = 1 Then
                                                                acctDataString(acctDatas - i3 - 1) = Mid(.MoneySymbol, 2, 1)
                                                            ElseIf i3 = 2 Then
                                                                acctDataString(acctDatas - i3 - 1) = Right(.MoneySymbol, 1)
                                                            Else
                                                                acctDataString(acctDatas - i3 - 1) = .CuyValue(i3 - 3).ToString
                                                            End If
                                                        Case Else
                                                            If i3 = 0 Then
                                                                acctDataString(acctDatas - i3 - 1) = .MoneySymbol
                                                            Else
                                                                acctDataString(acctDatas - i3 - 1) = .CuyValue(i3 - 1).ToString
                                                            End If
                                                    End Select
                                                End If
                                            Else
                                                acctDataString(acctDatas - i3 - 1) = .CuyValue(i3).ToString
                                            End If
                                        Next
                                        ' Row 0 is the place-label header and row 1 holds the
                                        ' values. Without ShowLabel, only row 1 is drawn.
                                        for r3 as integer = 0 to countRow - 1
                                            if .ShowLabel = false then
                                                if r3<>1 then continue for
                                            end if
                                            if r3 = 0
                                                For i3 As Integer = 0 To countColumn - 1
                                                    Dim acctLocation As New Point((i3 * widthEach) + acctRect.X, (r3 * numHeight) + acctRect.Y)
                                                    Dim printReg As New Rectangle(acctLocation.X, acctLocation.Y, widthEach, numHeight)
                                                    ' The header appears only when the border flag is
                                                    ' set, because both its outline and its label text
                                                    ' sit inside this test.
                                                    If .PrintBorderStyle = True Then
                                                        ev.Graphics.DrawRectangle(System.Drawing.Pens.Black, printReg)
                                                        Dim m() As String
                                                        m = AcctStr.Split(",")
                                                        Dim htm As ArrayList = New ArrayList

                                                        If .SetTop > .SetUp Then Exit Sub
                                                        ' The header labels are rebuilt for every column
                                                        ' from AcctStr entries SetTop through SetUp. Column
                                                        ' i3 therefore shows entry SetTop + i3.
                                                        For q As Integer = .SetTop To .SetUp
                                                            htm.Add(m(q))
                                                        Next

                                                        Dim cua As String = String.Format(CStr(htm(i3)))
                                                        ev.Graphics.DrawString(cua, .Fonts, New System.Drawing.SolidBrush(.ForeColors), printReg, _tempFS)
                                                    End If
                                                Next
                                            else
                                                ' Column i3 shows acctDataString(countColumn - i3 -
                                                ' 1), which right-aligns the sequence. Example: 9
                                                ' columns and "$12345" (6 cells): columns 0-2 index
                                                ' past the array and are left blank by the empty
                                                ' Catch, column 3 gets "$" and column 8 gets "5".
                                                ' When there are more cells than columns, the
                                                ' leading cells are not shown.
                                                for i3 as integer = 0 to countColumn - 1
                                                    Dim acctLocation As Point
                                                    Dim printReg As Rectangle
                                                    ' Without the header row, value cells take the full
                                                    ' height (Height - 1) from the top. With it, they
                                                    ' start 15 px down and are bodyHeight tall.
                                                    if .ShowLabel = false then
                                                        acctLocation = New Point((i3 * widthEach) + acctRect.X,  acctRect.Y)
                                                        printReg = New Rectangle(acctLocation.X, acctLocation.Y, widthEach, bodyHeight+numHeight)
                                                    else
                                                        acctLocation = New Point((i3 * widthEach) + acctRect.X, (r3 * numHeight) + acctRect.Y)
                                                        printReg = New Rectangle(acctLocation.X, acctLocation.Y, widthEach, bodyHeight)
                                                    end if
                                                    If .PrintBorderStyle = False Then
                                                        ' Pens.Transparent makes the outline invisible, so
                                                        ' borderless fields show only the text.
                                                        ev.Graphics.DrawRectangle(System.Drawing.Pens.Transparent, printReg)
                                                    Else
                                                        ev.Graphics.DrawRectangle(System.Drawing.Pens.Black, printReg)
                                                    End If
                                                    Try
                                                        ev.Graphics.DrawString(acctDataString(countColumn - i3 - 1), .Fonts, New System.Drawing.SolidBrush(.ForeColors), printReg, _tempFS)
                                                    Catch ex As Exception
                                                    End Try
                                                Next
                                            end if
                                        Next
                                    End If
                                End With

                            Case "Split"
                                '------------------------------------多格文本类型---------------------------------------------------
                                If Not isPrint Then Continue For
                                Dim myAcct As AcctSplit
                                myAcct = New AcctSplit
                                With myAcct
                                    .Left = _leftString - offsetX
                                    .Top = textTop - offsetY
                                    .Width = textWidth
                                    .Height = textHeight
                                    .Fonts = editFont
                                    ' The prefix font has its own style code, mapped the same way
                                    ' as the main font. An unmatched code keeps dateFontStyle from
                                    ' an earlier element.
                                    Select Case Fun.vNes(_textView(k)("FPrefixFontStyle"))
                                        Case 1
                                            dateFontStyle = FontStyle.Bold
                                        Case 2
                                            dateFontStyle = FontStyle.Italic
                                        Case 0
                                            dateFontStyle = FontStyle.Regular
                                        Case 8
                                            dateFontStyle = FontStyle.Strikeout
                                        Case 4
                                            dateFontStyle = FontStyle.Underline
                                    End Select

                                    ' The prefix font name and size are used as stored, without
                                    ' the fallback font applied to the main font.
                                    .PrefixFont = New Font(Fun.Nes(_textView(k)("FPrefixFontName")), Fun.vNes(_textView(k)("FPrefixFontSize")), dateFontStyle)
                                    .SetTop = Fun.vNes(_textView(k)("FMaxDigit"))
                                    .SetUp = Fun.vNes(_textView(k)("FMinDigit"))
                                    ' These colours have no 0-means-black rule. Color.FromArgb(0)
                                    ' is fully transparent, so an unset colour draws nothing
                                    ' visible.
                                    .ForeColors = Color.FromArgb(Fun.vNes(_textView(k)("FForeColors")))
                                    .BackColors = Color.FromArgb(Fun.vNes(_textView(k)("FBackColors")))
                                    .MForeColors = Color.FromArgb(Fun.vNes(_textView(k)("FMForeColors")))
                                    .MBackColors = Color.FromArgb(Fun.vNes(_textView(k)("FMBackColors")))
                                    .AllPrefix = Fun.Nes(_textView(k)("FAllPrefix"))
                                    .UserDefine = Fun.Nes(_textView(k)("FDefinedLable"))
                                    .UserDefineCol = Fun.vNes(_textView(k)("FCellCount"))
                                    ' A non-zero FTypes switches to user-defined columns.
                                    ' FCellCount then sets the column count, FDefinedLable
                                    ' supplies the header characters, and value characters are
                                    ' printed as they are.
                                    .UserDefineChage = Not (Fun.vNes(_textView(k)("FTypes")) = 0)
                                    .CustomString = Fun.Nes(_textView(k)("FStrPrefix"))
                                    .AcctWidth = Fun.vNes(_textView(k)("FEditWidth"))

                                    .IsPrint = isPrint
                                    .PrintBorderStyle = _textView(k)("FIsPrintBorder")
                                    .FormatString(edit_value)
                                    .FExpression = Fun.Nes(_textView(k)("FExpression"))

                                End With
                                Dim tempAcct As AcctSplit
                                tempAcct = myAcct
                                With tempAcct
                                    Dim pcHeight, pcWidth, pcCount As Integer
                                    If .IsPrint = True Then
                                        ' The column count comes from FCellCount in user-defined
                                        ' mode, and otherwise from the SetTop..SetUp range, as in
                                        ' the currency branch.
                                        If .UserDefineChage Then
                                            pcCount = .UserDefineCol
                                        Else
                                            pcCount = .SetUp - .SetTop + 1
                                        End If
                                        Dim acctLimit As Integer
                                        acctLimit = pcCount
                                        Dim _tempFS As New StringFormat
                                        _tempFS.LineAlignment = StringAlignment.Center
                                        _tempFS.Alignment = StringAlignment.Center
                                        pcHeight = .Height
                                        ' Column width is rounded to whole pixels, and the grid
                                        ' starts 1 px left of and above the element.
                                        pcWidth = .Width / pcCount
                                        Dim countColumn As Integer = pcCount
                                        Dim JArr As String() = Nothing
                                        Dim acctRect As New Rectangle(.Left - 1, .Top - 1, .Width, .Height)
                                        Dim acctString As Integer
                                        ' Only the first countColumn characters of AcctString are
                                        ' used, so the array is never larger than the grid.
                                        If .AcctString.Length > countColumn Then
                                            acctString = countColumn
                                        Else
                                            acctString = .AcctString.Length
                                        End If
                                        Dim acctDataString(acctString - 1) As String

                                        If Not .UserDefineChage Then
                                            ' In standard mode each character is parsed as a digit
                                            ' and converted to text by Num_Str. A character that
                                            ' fails to parse is logged and printed as Num_Str(0,
                                            ' True). Values are stored reversed, as in the
                                            ' currency branch.
                                            For j As Integer = 0 To acctString - 1
                                                Dim m As String
                                                Try
                                                    m = .Num_Str(CInt(.AcctString(j).ToString), True)
                                                Catch ex As Exception
                                                    WriteErrorLogs(ex.ToString())
                                                    m = .Num_Str(0, True)
                                                End Try
                                                acctDataString(acctString - j - 1) = m
                                            Next
                                        Else
                                            For j As Integer = 0 To acctString - 1
                                                acctDataString(acctString - j - 1) = .AcctString(j).ToString
                                            Next
                                        End If
                                        ' A non-empty CustomString is appended after the reversed
                                        ' values, so JArr has one element more than
                                        ' acctDataString. JArr stays Nothing otherwise and is read
                                        ' only when CustomString is set.
                                        If .CustomString <> "" Then
                                            ReDim JArr(acctDataString.Length)
                                            acctDataString.CopyTo(JArr, 0)
                                            JArr(JArr.Length - 1) = .CustomString
                                        End If

                                        For col As Integer = 0 To countColumn - 1
                                            Dim acctLocation As New Point((col * pcWidth) + acctRect.X, acctRect.Y)
                                            Dim printReg As New Rectangle(acctLocation.X, acctLocation.Y, pcWidth, pcHeight)
                                            Dim strings As ArrayList
                                            strings = New ArrayList
                                            ' The header text per column is built for every
                                            ' column. In user-defined mode it is the characters of
                                            ' UserDefine, padded with empty strings up to the
                                            ' column count. Otherwise it is AcctStr entries
                                            ' SetTop..SetUp.
                                            If .UserDefineChage Then
                                                Dim m(.UserDefine.Length) As String
                                                Dim cuastring As String
                                                For q As Integer = 0 To .UserDefine.Length - 1
                                                    strings.Add(.UserDefine.Chars(q))
                                                Next
                                                cuastring = ""
                                                If countColumn > .UserDefine.Length Then
                                                    For q As Integer = 0 To countColumn - strings.Count - 1
                                                        strings.Add(cuastring)
                                                    Next
                                                End If
                                            Else
                                                Dim m() As String
                                                m = AcctStr.Split(",")
                                                If .SetTop > .SetUp Then Exit Sub
                                                For q As Integer = .SetTop To .SetUp
                                                    strings.Add(m(q))
                                                Next
                                            End If
                                            Dim cua As String = String.Format(CStr(strings(col)))
                                            ' Each cell is split at half its width plus d =
                                            ' Fun.CM_Pixel(.AcctWidth, 96). prinreg3 is the left
                                            ' part, which holds the value, and prinreg2 is the
                                            ' right part, which holds the header text. Example: a
                                            ' 40 px cell with d = 5 gives a 25 px value part and a
                                            ' 15 px header part starting 25 px in.
                                            Dim prinreg2 As New Rectangle(printReg.X + System.Convert.ToInt16(printReg.Width / 2 + Fun.CM_Pixel(.AcctWidth, 96)), printReg.Y, System.Convert.ToInt16(printReg.Width / 2 - Fun.CM_Pixel(.AcctWidth, 96)), printReg.Height)
                                            Dim prinreg3 As New Rectangle(printReg.X, printReg.Y, System.Convert.ToInt16(printReg.Width / 2 + Fun.CM_Pixel(.AcctWidth, 96)), printReg.Height)
                                            ' With the border flag, the header part is filled with
                                            ' BackColors and given its text, and the value part is
                                            ' filled with MBackColors. Without the flag, neither
                                            ' background nor header is drawn.
                                            If .PrintBorderStyle Then
                                                ev.Graphics.FillRectangle(New SolidBrush(.BackColors), prinreg2)
                                                '显示的内容
                                                ev.Graphics.DrawString(cua, .Fonts, New System.Drawing.SolidBrush(.ForeColors), prinreg2, _tempFS)
                                                ev.Graphics.FillRectangle(New SolidBrush(.MBackColors), prinreg3)
                                            End If
                                            Try
                                                If .CustomString <> "" Then
                                                    ' With AllPrefix, every column left of the value is
                                                    ' filled with CustomString in PrefixFont, in black.
                                                    ' Example: 6 columns, value "123" and CustomString
                                                    ' "X" give JArr 3,2,1,X, padded with three more X.
                                                    ' The columns then read X X X 1 2 3, with the digits
                                                    ' in Fonts and MForeColors.
                                                    If .AllPrefix Then
                                                        Dim enList As ArrayList = New ArrayList
                                                        Dim pf As ArrayList = New ArrayList
                                                        For ii As Integer = 0 To JArr.Length - 1
                                                            enList.Add(JArr(ii))
                                                            pf.Add(JArr(ii))
                                                        Next
                                                        For jj As Integer = 0 To countColumn - JArr.Length
                                                            enList.Add(.CustomString)
                                                            pf.Add(.CustomString)
                                                        Next
                                                        If col <= countColumn - JArr.Length Then
                                                            ev.Graphics.DrawString(CStr(pf(countColumn - col - 1)), .PrefixFont, Brushes.Black, prinreg3, _tempFS)
                                                        Else
                                                            ev.Graphics.DrawString(CStr(enList(countColumn - col - 1)), .Fonts, New System.Drawing.SolidBrush(.MForeColors), prinreg3, _tempFS)
                                                        End If

                                                    Else
                                                        ' Without AllPrefix, only the column just left of
                                                        ' the value gets CustomString. Columns further left
                                                        ' index past JArr and stay blank, so the same
                                                        ' example reads _ _ X 1 2 3.
                                                        If col = countColumn - JArr.Length Then
                                                            ev.Graphics.DrawString(JArr(JArr.Length - 1), .PrefixFont, Brushes.Black, prinreg3, _tempFS)
                                                        Else
                                                            ev.Graphics.DrawString(JArr(countColumn - col - 1), .Fonts, New System.Drawing.SolidBrush(.MForeColors), prinreg3, _tempFS)
                                                        End If
                                                    End If
                                                Else
                                                    ' With no CustomString, the values are right-aligned
                                                    ' as in the currency branch, and surplus columns are
                                                    ' left blank by the Catch.
                                                    ev.Graphics.DrawString(acctDataString(countColumn - col - 1), .Fonts, New System.Drawing.SolidBrush(.MForeColors), prinreg3, _tempFS)
                                                End If

                                            Catch ex As Exception
                                            End Try
                                        Next

                                    End If
                                End With
                            Case "PassWord"
                                If Not isPrint Then Continue For
                                Dim _tempFS As StringFormat
                                _tempFS = New StringFormat
                                Dim strBarcode22 As RectangleF
                                strBarcode22 = New RectangleF(_leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                                _tempFS.Alignment = StringAlignment.Near
                                ' The value is drawn as it is, left-aligned and wrapped inside the
                                ' element box, in the template font.
                                ev.Graphics.DrawString(edit_value, editFont, Editforecolors, strBarcode22, _tempFS)
                            Case "QRCode"
                                If Not isPrint Then Continue For

                                ' Blank or whitespace-only values are skipped before encoding.
                                If edit_value.Trim = "" Then Continue For

                                Dim writer As com.google.zxing.MultiFormatWriter
                                writer = New com.google.zxing.MultiFormatWriter

                                ' The code is encoded at the element size plus the value's length
                                ' in each direction, then scaled into the element box. Example: a
                                ' 100 x 100 box with a 20-character value is encoded at 120 x 120
                                ' and drawn at 100 x 100.
                                Dim bm As System.Drawing.Bitmap = writer.toBitmap(writer.encode(edit_value, com.google.zxing.BarcodeFormat.QR_CODE, textWidth + edit_value.Length, textHeight + edit_value.Length))

                                If Not bm Is Nothing Then
                                    ev.Graphics.DrawImage(bm, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                                    ' A new bitmap is created for each element and disposed right
                                    ' after drawing.
                                    bm.Dispose()
                                End If
                        End Select
                    End If
                Next
            Next

            ' When Fun.CheckSoftDog returns False, a fixed notice in 55-pt 宋体 is centred over the
            ' whole page area. It is drawn after the data elements and before the shapes, so
            ' shapes are drawn on top of it.
            If Fun.CheckSoftDog() = False Then
                Dim _tempFS1 As StringFormat
                Dim MySoftFont As Font
                Dim Words As String

                MySoftFont = New Font("宋体", 55)
                Words = "本软件未授权"

                Dim proPrintReg As Rectangle
                proPrintReg = New Rectangle(-offsetX, -offsetY, _ImgWidth, _ImgHeight)

                _tempFS1 = New StringFormat
                _tempFS1.Alignment = StringAlignment.Center
                _tempFS1.LineAlignment = StringAlignment.Center

                ev.Graphics.DrawString(Words, MySoftFont, New System.Drawing.SolidBrush(Color.Black), proPrintReg, _tempFS1)
            End If

            ' The shapes pass runs over the note's labels, images, lines and rectangles,
            ' independent of the grid and of the data row.
            For i As Integer = 0 To _otherView.Length - 1

                _leftString = CInt(Fun.vNes(_otherView(i)("FLeft"))) + 1
                ' Shape tops get no _offSet, unlike the data elements in the first pass.
                textTop = CInt(Fun.vNes(_otherView(i)("FTop"))) + 1
                textWidth = CInt(Fun.vNes(_otherView(i)("FWidth"))) + 1
                textHeight = CInt(Fun.vNes(_otherView(i)("FHeight"))) + 1
                isPrint = Fun.Nes(_otherView(i)("FIsPrint"))
                printType = Fun.Nes(_otherView(i)("FType"))
                outLineWidth = Fun.vNes(_otherView(i)("FLineWidth"))
                outLineType = Fun.vNes(_otherView(i)("FLineType"))
                borderStyle = Fun.vNes(_otherView(i)("FLineColor"))
                FontName = Fun.Nes(_otherView(i)("FFontName"))
                FontSize = Fun.vNes(_otherView(i)("FFontSize"))
                forecolor = Fun.vNes(_otherView(i)("FForeColors"))
                iFontStyle = Fun.vNes(_otherView(i)("FFontStyle"))
                ' FIsUser makes a label print Fun.mUserName instead of its fixed FLabText.
                isUser = Fun.Nes(_otherView(i)("FIsUser"))
                If FontName = "" And FontSize = 0 Then
                    editFont = New Font("宋体", 9)
                Else
                    Select Case iFontStyle
                        Case 1
                            defaultFontStyle = FontStyle.Bold
                        Case 2
                            defaultFontStyle = FontStyle.Italic
                        Case 0
                            defaultFontStyle = FontStyle.Regular
                        Case 8
                            defaultFontStyle = FontStyle.Strikeout
                        Case 4
                            defaultFontStyle = FontStyle.Underline
                    End Select
                    editFont = New Font(FontName, FontSize, defaultFontStyle)
                End If
                If forecolor = 0 Then
                    Editforecolors = Brushes.Black
                Else
                    Editforecolors = New SolidBrush(Color.FromArgb(forecolor))
                End If
                Select Case printType
                    Case "Label"
                        '------------------------------------标签类型---------------------------------------------------
                        If Not isPrint Then Continue For

                        Dim tmepRect As New RectangleF(_leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                        Dim labelFormat As StringFormat

                        labelFormat = New StringFormat

                        ' Labels in this pass are always centred both ways; FAlignType is not
                        ' consulted.
                        labelFormat.Alignment = StringAlignment.Center
                        labelFormat.LineAlignment = StringAlignment.Center

                        If isUser Then
                            ev.Graphics.DrawString(Fun.mUserName, editFont, Editforecolors, tmepRect, labelFormat)
                        Else
                            ev.Graphics.DrawString(Fun.Nes(_otherView(i)("FLabText")), editFont, Editforecolors, tmepRect, labelFormat)
                        End If

                        If Fun.Nes(_otherView(i)("FIsPrintBorder")) Then
                            Dim outlinepen1 As New Pen(Color.Black, 1)
                            Select Case Fun.vNes(_otherView(i)("FLineType"))
                                Case 0
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.Solid
                                Case 1
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.Dash
                                Case 2
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.Dot
                                Case 3
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.DashDot
                                Case 4
                                    outlinepen1.DashStyle = Drawing2D.DashStyle.DashDotDot
                            End Select
                            ev.Graphics.DrawRectangle(outlinepen1, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                        End If
                    Case "Image"
                        '------------------------------------图片类型---------------------------------------------------
                        If Not isPrint Then Continue For
                        ' Fun.getBackImage receives the FImg value as converted by Fun.vNes. The
                        ' image is copied into a new Bitmap, drawn stretched to the element box,
                        ' and the copy is disposed.
                        BackgroundImage = Fun.getBackImage(Fun.vNes(_otherView(i)("FImg")))
                        If Not BackgroundImage Is Nothing Then
                            Dim back As Bitmap
                            back = New Bitmap(BackgroundImage)
                            ev.Graphics.DrawImage(back, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                            back.Dispose()
                        End If
                    Case "Line"
                        '------------------------------------线条类型---------------------------------------------------
                        If Not isPrint Then Continue For
                        Dim myPen As Pen

                        ' The line colour is FLineColor as packed ARGB, where 0 is transparent,
                        ' and the pen width is FLineWidth.
                        myPen = New Pen(Color.FromArgb(borderStyle), outLineWidth)
                        Select Case outLineType
                            Case 0
                                myPen.DashStyle = Drawing2D.DashStyle.Solid
                            Case 1
                                myPen.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2
                                myPen.DashStyle = Drawing2D.DashStyle.Dot
                            Case 3
                                myPen.DashStyle = Drawing2D.DashStyle.DashDot
                            Case 4
                                myPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                        End Select
                        ' FWidth and FHeight act as the end point, not as a size. Example: FLeft
                        ' 9, FTop 19, FWidth 199 and FHeight 19 give a horizontal line from 10,20
                        ' to 200,20 in preview.
                        ev.Graphics.DrawLine(myPen, _leftString - offsetX, textTop - offsetY, textWidth - offsetX, textHeight - offsetY)
                    Case "Retangle"
                        '------------------------------------矩形类型---------------------------------------------------
                        If Not isPrint Then Continue For
                        Dim myPen As Pen

                        myPen = New Pen(Color.FromArgb(borderStyle), outLineWidth)
                        Select Case outLineType
                            Case 0
                                myPen.DashStyle = Drawing2D.DashStyle.Solid
                            Case 1
                                myPen.DashStyle = Drawing2D.DashStyle.Dash
                            Case 2
                                myPen.DashStyle = Drawing2D.DashStyle.Dot
                            Case 3
                                myPen.DashStyle = Drawing2D.DashStyle.DashDot
                            Case 4
                                myPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                        End Select
                        ' Rectangles use the same pen rules as lines, with the element's position
                        ' and size.
                        ev.Graphics.DrawRectangle(myPen, _leftString - offsetX, textTop - offsetY, textWidth, textHeight)
                End Select
            Next
        Catch ex As Exception
            ' Any exception stops the rest of the page. It is written to the log, then reported to
            ' the user through MsgShow.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89024", "打印出错。", "")
        End Try
    End Sub


        End Class
