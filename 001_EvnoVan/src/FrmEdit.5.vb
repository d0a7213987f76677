' Renders the designer surface drawDesigner onto one print or preview page supplied by a
' PrintPageEventArgs. CreatePrintPage first paints the page background. It then walks
' drawDesigner.Items and uses each item's Name to choose how to paint its control: date parts,
' drop-down and edit text, check labels, pictures, labels, currency and split digit grids,
' password text and QR images. Every item is shifted by one shared offset, xx/yy, so the preview
' and the printed page line up with the designer layout. After the controls come the free lines
' and rectangles stored as rows of _drawDt, and last come notices driven by CheckSoftDog and
' BCancel. Everything is drawn straight onto ev.Graphics as it goes, so an exception leaves the
' page drawn only up to the failing step, and the error is logged and reported.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 根据传入的值创建打印/预览的页面
    ''' </summary>
    ''' <param name="ev">传入生成的页面事件处理程序传过来的对象</param>
    ''' <param name="_PrintView">是否是预览</param>
    Private Sub CreatePrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal _PrintView As Boolean)
        ' One Try covers the whole page. A failure in any item, shape or notice stops everything
        ' after it, and the Catch at the end logs the error and shows message 45003. When ev is
        ' Nothing the method returns before drawing anything.
        Try
            Dim mCG As Graphics = Me.CreateGraphics
            mCG.Dispose()
            If ev Is Nothing Then
                Return
            End If
            Dim myGrap As Graphics = ev.Graphics
            ' AntiAlias smooths the lines, borders and shapes drawn below. It does not change how
            ' text is rendered.
            myGrap.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim lineRect As Rectangle
            Dim nX, nY, nWidth, nHeight As Integer
            Dim nLineType As Integer
            Dim bIsPrint As Boolean
            Dim nLineWidth As Integer
            Dim cLineColor As Color
            Dim mColor As Color = Color.Black
            ' Called before any drawing, with the designer's width and height and the preview
            ' flag, so its work on ev is done before the first item is painted.
            Call PrintSetingVH(ev, drawDesigner.Width, drawDesigner.Height, _PrintView, "")
            Dim xx As Integer = 0
            Dim yy As Integer = 0
            ' Preview draws everything at its designer coordinates. For printing, every X and Y
            ' has xx/yy subtracted, with xx = MarginBounds.Left - _X and yy = MarginBounds.Top -
            ' _Y. Example: a left margin of 100 and _X of 40 give xx = 60, so a control at X=150
            ' is drawn at 90 and the background starts at -60.
            If _PrintView Then
                xx = 0
                yy = 0
            Else
                xx = ev.MarginBounds.Left - _X
                yy = ev.MarginBounds.Top - _Y
            End If
            '背景图片
            If _PrintView Or drawDesigner.IsPrintBackImg = 0 Then
                If drawDesigner.BackgroundImage IsNot Nothing Then
                    drawDesigner.BackgroundImageLayout = ImageLayout.Stretch
                    myGrap.DrawImage(drawDesigner.BackgroundImage, -xx, -yy, CType(drawDesigner.Width, Integer), CType(drawDesigner.Height, Integer))
                Else
                    Dim myBrush As Brush = New SolidBrush(CType(drawDesigner.BackColor, Color))
                    myGrap.FillRectangle(myBrush, -xx, -yy, CType(drawDesigner.Width, Integer), CType(drawDesigner.Height, Integer))
                End If
            End If
            ' Items are painted in collection order, so a later item covers an earlier one where
            ' they overlap. A Name with no matching Case is skipped. A Name that does not match
            ' the control's real type makes the CType fail, which ends the page in the outer
            ' Catch.
            For A As Integer = 0 To drawDesigner.Items.Count - 1
                Dim selControl As Control = drawDesigner.Items(A).selectControls
                Select Case drawDesigner.Items(A).Name
                    Case "Date"
                        Dim sctDate As Dates = CType(selControl, Dates)
                        Dim Format As New StringFormat
                        With sctDate
                            If .IsPrint = True Then
                                Dim myBrush As Brush = New SolidBrush(CType(mColor, Color))
                                ' The date is drawn as six cells on one row at posY: year value,
                                ' year caption, month value, month caption, day value, day
                                ' caption. Each cell takes its width and height from its label,
                                ' and the text is centred in black (mColor) whatever colour the
                                ' labels use.
                                Dim posY As Integer = .Location.Y - yy
                                Dim startX1 As Integer = .Location.X - xx
                                Dim endX1 As Integer = startX1 + .lblShowYear.Width
                                Dim startX2 As Integer
                                Dim endX2 As Integer
                                Dim startX3 As Integer
                                Dim endX3 As Integer
                                Dim startX4 As Integer
                                ' Example with the month shown: X=100, year value 40 wide,
                                ' captions 15, month and day values 25. This gives endX1=140,
                                ' startX2=155, endX2=180, startX3=195 and endX3=220. With the
                                ' month value hidden, the day value starts lblMonth.Width past the
                                ' end of the year value.
                                If .lblShowMonth.Visible = True Then
                                    startX2 = endX1 + .lblYear.Width
                                    endX2 = startX2 + .lblShowMonth.Width
                                    startX3 = endX2 + .lblMonth.Width
                                    endX3 = startX3 + .lblShowDay.Width
                                Else
                                    startX3 = endX1 + .lblMonth.Width
                                    endX3 = startX3 + .lblShowDay.Width
                                End If
                                Format.Alignment = StringAlignment.Center
                                Format.LineAlignment = StringAlignment.Center
                                Dim BRect1 As RectangleF = New RectangleF(startX1, posY, .lblShowYear.Width, .lblShowYear.Height)
                                Dim BRect2 As RectangleF = New RectangleF(endX1, posY, .lblYear.Width, .lblYear.Height)
                                Dim BRect3 As RectangleF = New RectangleF(startX2, posY, .lblShowMonth.Width, .lblShowMonth.Height)
                                Dim BRect4 As RectangleF = New RectangleF(endX2, posY, .lblMonth.Width, .lblMonth.Height)
                                Dim BRect5 As RectangleF = New RectangleF(startX3, posY, .lblShowDay.Width, .lblShowDay.Height)
                                Dim BRect6 As RectangleF = New RectangleF(endX3, posY, .lblDay.Width, .lblDay.Height)
                                ' Cell positions are worked out before the visibility checks. A
                                ' hidden part therefore leaves an empty gap instead of pulling the
                                ' later parts to the left.
                                If .lblShowYear.Visible = True Then
                                    myGrap.DrawString(.lblShowYear.Text, .lblShowYear.Font, myBrush, BRect1, Format)
                                End If
                                If .lblYear.Visible = True Then
                                    myGrap.DrawString(.lblYear.Text, .lblYear.Font, myBrush, BRect2, Format)
                                End If
                                If .lblShowMonth.Visible = True Then
                                    myGrap.DrawString(.lblShowMonth.Text, .lblShowMonth.Font, myBrush, BRect3, Format)
                                End If
                                If .lblMonth.Visible = True Then
                                    myGrap.DrawString(.lblMonth.Text, .lblMonth.Font, myBrush, BRect4, Format)
                                End If
                                If .lblShowDay.Visible = True Then
                                    myGrap.DrawString(.lblShowDay.Text, .lblShowDay.Font, myBrush, BRect5, Format)
                                End If
                                If .lblDay.Visible = True Then
                                    myGrap.DrawString(.lblDay.Text, .lblDay.Font, myBrush, BRect6, Format)
                                End If
                            End If
                        End With
                    Case "DropDown"
                        Dim sctDropDown As myDropDown = CType(selControl, myDropDown)
                        With sctDropDown
                            If .IsPrint = True Then
                                Dim myBrush As Brush = New SolidBrush(CType(.lblHideShow.ForeColor, Color))
                                Dim Format As New StringFormat
                                Format.FormatFlags = StringFormatFlags.FitBlackBox
                                ' The layout box is the control's bounds made 3 px wider and 3 px
                                ' taller, and the text keeps the label's fore colour.
                                Dim brect As Rectangle = New Rectangle(.Location.X - xx, .Location.Y - yy, .Width + 3, .Height + 3)
                                ' The Format assigned here replaces the one created just above.
                                ' Only the GenericTypographic settings and the alignment set below
                                ' take effect.
                                Format = StringFormat.GenericTypographic
                                ' The label's ContentAlignment is split into two parts.
                                ' Left/Center/Right become horizontal Near/Center/Far, and
                                ' Top/Middle/Bottom become vertical Near/Center/Far. All nine
                                ' values are covered.
                                Select Case .lblHideShow.TextAlign
                                    Case ContentAlignment.TopLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.MiddleCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.BottomCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Far
                                End Select
                                myGrap.DrawString(.lblHideShow.Text, .lblHideShow.Font, myBrush, brect, Format)
                            End If
                        End With
                    Case "Edit"
                        Dim sctLabel As mEdits = CType(selControl, mEdits)
                        With sctLabel
                            If .IsPrint = True Then
                                Dim myBrush As Brush = New SolidBrush(CType(.lblmyHideLabel.ForeColor, Color))
                                Dim Format As New StringFormat
                                ' Edit items work like drop-downs: the same 3-px larger box,
                                ' typographic format and alignment mapping, with lblmyHideLabel as
                                ' the text source.
                                Dim brect As Rectangle = New Rectangle(.Location.X - xx, .Location.Y - yy, .Width + 3, .Height + 3)
                                Format = StringFormat.GenericTypographic
                                Select Case .lblmyHideLabel.TextAlign
                                    Case ContentAlignment.TopLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.MiddleCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.BottomCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Far
                                End Select
                                myGrap.DrawString(.lblmyHideLabel.Text, .lblmyHideLabel.Font, myBrush, brect, Format)
                            End If
                        End With
                    Case "Check"
                        Dim sctLabel As myCheck = CType(selControl, myCheck)
                        With sctLabel
                            If .IsPrint = True Then
                                Dim myBrush As Brush = New SolidBrush(CType(.lblmylabel.ForeColor, Color))
                                ' The check label's text is drawn from the control's top-left
                                ' point with no layout box, so it is neither wrapped nor clipped
                                ' to the control. When IsPrintBorder is set, a 1-px solid black
                                ' border the size of the control is added.
                                myGrap.DrawString(.lblmylabel.Text, .lblmylabel.Font, myBrush, .Location.X - xx, .Location.Y - yy)
                                If .IsPrintBorder = True Then
                                    Dim selPen As Pen = New Pen(Color.Black, 1)
                                    selPen.DashStyle = Drawing2D.DashStyle.Solid
                                    myGrap.DrawRectangle(selPen, .Location.X - xx, .Location.Y - yy, .Width, .Height)
                                End If
                            End If
                        End With
                    Case "Image"
                        Dim sctLabel As myPicture = CType(selControl, myPicture)
                        With sctLabel
                            If .IsPrint = True Then
                                If .BackgroundImage IsNot Nothing Then
                                    ' The background image is copied into a new Bitmap, drawn
                                    ' stretched to the control's Width and Height, and the copy is
                                    ' disposed right after.
                                    Dim bmp As Bitmap = New Bitmap(CType(.BackgroundImage, Image))
                                    myGrap.DrawImage(CType(bmp, Image), .Location.X - xx, .Location.Y - yy, .Width, .Height)
                                    bmp.Dispose()
                                End If
                            End If
                        End With
                    Case "Label"
                        Dim sctLable As mLabels = CType(selControl, mLabels)
                        With sctLable
                            If .IsPrint Then
                                Dim myBrush As Brush = New SolidBrush(CType(.lblMylabel.ForeColor, Color))
                                Dim Format As New StringFormat
                                ' Labels use the control's exact bounds, with no 3-px margin, and
                                ' a default StringFormat. Text can therefore wrap inside the
                                ' control's width and is aligned with the same nine-way mapping.
                                Dim bRect As RectangleF = New RectangleF(.Location.X - xx, .Location.Y - yy, .Width, .Height)
                                Select Case .lblMylabel.TextAlign
                                    Case ContentAlignment.TopLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.TopRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Near
                                    Case ContentAlignment.MiddleCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.MiddleRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Center
                                    Case ContentAlignment.BottomCenter
                                        Format.Alignment = StringAlignment.Center
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomLeft
                                        Format.Alignment = StringAlignment.Near
                                        Format.LineAlignment = StringAlignment.Far
                                    Case ContentAlignment.BottomRight
                                        Format.Alignment = StringAlignment.Far
                                        Format.LineAlignment = StringAlignment.Far
                                End Select
                                myGrap.DrawString(.lblMylabel.Text, .lblMylabel.Font, myBrush, bRect, Format)
                                ' The border is drawn when bNes of IsBorders is true. LineType
                                ' chooses the dash pattern, and any value outside the five listed
                                ' keeps the Pen's default solid line.
                                If bNes(CInt(.IsBorders)) Then
                                    Dim selPen As Pen = New Pen(Color.Black, 1)
                                    Select Case .LineType
                                        Case mLabels.LTypes.Solid
                                            selPen.DashStyle = Drawing2D.DashStyle.Solid
                                        Case mLabels.LTypes.Dash
                                            selPen.DashStyle = Drawing2D.DashStyle.Dash
                                        Case mLabels.LTypes.Dot
                                            selPen.DashStyle = Drawing2D.DashStyle.Dot
                                        Case mLabels.LTypes.DashDot
                                            selPen.DashStyle = Drawing2D.DashStyle.DashDot
                                        Case mLabels.LTypes.DashDotDot
                                            selPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                                    End Select
                                    myGrap.DrawRectangle(selPen, .Location.X - xx, .Location.Y - yy, .Width, .Height)
                                End If
                            End If
                        End With
                    Case "Currency"
                        Dim sctCry As AcctCuy = CType(selControl, AcctCuy)
                        With sctCry
                            If .IsPrint = True Then
                                Dim nEnd As Integer
                                ' The number of columns equals the width of the SetTop..SetUp
                                ' range. Example: SetTop=2 and SetUp=10 give 9 columns.
                                nEnd = .SetUp - .SetTop + 1                                   '总有效位数
                                Dim Format As New StringFormat
                                Format.LineAlignment = StringAlignment.Center
                                Format.Alignment = StringAlignment.Center
                                Dim AcctStrFont As Integer = 15                               '金额字符高度
                                ' Row 0 is a caption strip 15 px tall, and the digit row gets what
                                ' is left minus one more pixel. Example: Height 50 gives
                                ' AcctHeight 34.
                                Dim AcctHeight As Integer = .Height - AcctStrFont - 1         '金额高度
                                ' The Double quotient is rounded to an Integer: 185/9 is about
                                ' 20.56, which gives 21. If SetUp equals SetTop-1, nEnd is 0, the
                                ' quotient is infinite, the conversion overflows and the page ends
                                ' in the outer Catch.
                                Dim AcctStrWidth As Integer = .Width / nEnd                   '金额字符宽度
                                Dim LoopNum As Integer = nEnd
                                Dim rowNum As Integer = 2
                                Dim bRect As Rectangle = New Rectangle(.Left - xx, .Top - yy, .Width, .Height)
                                Dim m_Length As Integer
                                Dim Num As Integer
                                ' A three-character money symbol takes three cells. Any other
                                ' non-empty symbol counts as one cell, whatever its length.
                                If .MoneySymbol <> "" Then    '如果当前金额设置了币种符号,他的字符串长度必然比原先的字符大1,而且小数点多占用了一个字符宽度
                                    m_Length = .MoneySymbol.Length
                                    If m_Length = 3 Then
                                        Num = .CuyValue.Length + 3
                                    Else
                                        Num = .CuyValue.Length + 1
                                    End If
                                Else
                                    Num = .CuyValue.Length
                                End If
                                Dim str(Num - 1) As String
                                Dim i As Integer = 0
                                ' str is filled back to front, so str(0) holds the last character
                                ' of the value. Example with a one-character symbol and CuyValue
                                ' "1250": Num=5 and str = "0","5","2","1",symbol. With 9 columns,
                                ' cells 4 to 8 show the symbol followed by 1 2 5 0. Cells 0 to 3
                                ' index past str and stay blank.
                                While i < Num
                                    ' When a symbol is set but CuyValue is empty, nothing is
                                    ' written and every entry of str stays Nothing.
                                    If .MoneySymbol <> "" Then  '如果设置了符号的,将符号放在末尾,小数点设置的在设置好的符号的位置
                                        If .CuyValue <> "" Then
                                            Dim m_symbol As Integer = .MoneySymbol.Length
                                            If m_symbol = 3 Then
                                                If i = 0 Then
                                                    str(Num - i - 1) = Microsoft.VisualBasic.Left(.MoneySymbol, 1)
                                                ElseIf i = 1 Then
                                                    str(Num - i - 1) = Mid(.MoneySymbol, 2, 1)
                                                ElseIf i = 2 Then
                                                    str(Num - i - 1) = Microsoft.VisualBasic.Right(.MoneySymbol, 1)
                                                Else
                                                    str(Num - i - 1) = .CuyValue(i - 3).ToString
                                                End If
                                            Else
                                                If i = 0 Then
                                                    str(Num - i - 1) = .MoneySymbol '保证金额位数相同，使打印字符右对齐
                                                Else
                                                    str(Num - i - 1) = .CuyValue(i - 1).ToString
                                                End If
                                            End If
                                        End If
                                    Else
                                        str(Num - i - 1) = .CuyValue(i).ToString
                                    End If
                                    ' Only the side effect matters here: i goes up by one, and the
                                    ' result of Math.Max is thrown away. The same pattern advances
                                    ' the other loop counters below.
                                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                                End While
                                Dim j As Integer = 0
                                ' With ShowLabel off, the caption row (j=0) is skipped and the
                                ' digit cells take the full control height.
                                If .ShowLabel = False Then
                                    j = 1
                                End If
                                While j < rowNum '2行
                                    If j = 0 Then
                                        Dim rr As Integer = 0
                                        'true 画边框
                                        If .PrintBorderStyle = True Then
                                            ' The caption row is drawn only when PrintBorderStyle
                                            ' is on. Each column gets a black-boxed cell 15 px
                                            ' tall holding element SetTop+rr of the
                                            ' comma-separated AcctStr. The caption list is rebuilt
                                            ' for every column.
                                            While rr < LoopNum
                                                Dim pPoint As Point = New Point(rr * AcctStrWidth + bRect.X, j * AcctStrFont + bRect.Y)
                                                Dim pRect As Rectangle = New Rectangle(pPoint.X, pPoint.Y, AcctStrWidth, AcctStrFont)
                                                myGrap.DrawRectangle(System.Drawing.Pens.Black, pRect)
                                                Dim pstr() As String = AcctStr.Split(",")
                                                Dim TrimStr As New ArrayList
                                                ' If SetTop is greater than SetUp, this returns from
                                                ' the whole method. The remaining items, every
                                                ' _drawDt shape and both notices are then left
                                                ' undrawn. An AcctStr with too few elements throws
                                                ' into the outer Catch.
                                                If .SetTop > .SetUp Then Return
                                                For pr As Integer = .SetTop To .SetUp
                                                    TrimStr.Add(pstr(pr))
                                                Next
                                                Dim TrimString As String = String.Format(CType(TrimStr(rr), String))
                                                myGrap.DrawString(TrimString, .Fonts, New SolidBrush(.ForeColors), pRect, Format)
                                                System.Math.Max(System.Threading.Interlocked.Increment(rr), rr - 1)
                                            End While
                                        End If
                                    Else
                                        Dim ii As Integer = 0
                                        While ii < LoopNum
                                            Dim pPoint As Point
                                            Dim pRect As Rectangle
                                            If .ShowLabel = False Then
                                                ' Without the caption row, each digit cell starts at
                                                ' the control's top and is AcctHeight+15 px tall.
                                                ' With the caption row, it starts 15 px lower and is
                                                ' AcctHeight tall.
                                                pPoint = New Point(ii * AcctStrWidth + bRect.X, bRect.Y)
                                                pRect = New Rectangle(pPoint.X, pPoint.Y, AcctStrWidth, AcctHeight + AcctStrFont)
                                            Else
                                                pPoint = New Point(ii * AcctStrWidth + bRect.X, j * AcctStrFont + bRect.Y)
                                                pRect = New Rectangle(pPoint.X, pPoint.Y, AcctStrWidth, AcctHeight)
                                            End If
                                            '画边框
                                            If .PrintBorderStyle = False Then
                                                myGrap.DrawRectangle(System.Drawing.Pens.Transparent, pRect)
                                            Else
                                                myGrap.DrawRectangle(System.Drawing.Pens.Black, pRect)
                                            End If
                                            ' Cell ii shows str(LoopNum-ii-1), which right-aligns
                                            ' the value. Cells to the left of the value index past
                                            ' the end of str; the empty Catch swallows that and
                                            ' the cell stays blank. If Num is larger than LoopNum,
                                            ' only the rightmost LoopNum characters are shown.
                                            Try
                                                Using cellBrush As New SolidBrush(.ForeColors)
                                                    myGrap.DrawString(str(LoopNum - ii - 1), .Fonts, cellBrush, pRect, Format)
                                                End Using
                                            Catch
                                            End Try
                                            System.Math.Max(System.Threading.Interlocked.Increment(ii), ii - 1)
                                        End While
                                    End If
                                    System.Math.Max(System.Threading.Interlocked.Increment(j), j - 1)
                                End While
                            End If
                        End With
                    Case "Split"
                        Dim sctSplit As AcctSplit = CType(selControl, AcctSplit)
                        With sctSplit
                            If .IsPrint Then
                                Dim SetUpNum As Integer
                                ' The column count comes either from UserDefineCol or from the
                                ' SetTop..SetUp range. A count of zero makes the width quotient
                                ' overflow, and the page ends in the outer Catch.
                                If .UserDefineChage = True Then
                                    SetUpNum = .UserDefineCol
                                Else
                                    SetUpNum = .SetUp - .SetTop + 1
                                End If
                                Dim nEnd As Integer = SetUpNum
                                Dim Format As New StringFormat
                                Format.LineAlignment = StringAlignment.Center
                                Format.Alignment = StringAlignment.Center
                                Dim AcctHeight As Integer = .Height            '单元格控件的高度
                                Dim AcctStrWidth As Integer = .Width / SetUpNum '单元格控件的长度
                                Dim LoopNum As Integer = SetUpNum              '循环次数(总是等于有效为数)
                                Dim start As Integer = 0
                                Dim TrimStr() As String = Nothing
                                ' The grid starts one pixel up and to the left of the control's
                                ' own position.
                                Dim bRect As Rectangle = New Rectangle(.Left - 1 - xx, .Top - 1 - yy, .Width, .Height)
                                Dim myAcctStr As String
                                Dim m_Length As Integer
                                ' m_Length is the smaller of the string length and the column
                                ' count. A longer AcctString keeps only its leading characters.
                                ' Example: "12345" in 3 columns shows 123.
                                If .AcctString.Length > LoopNum Then
                                    m_Length = LoopNum
                                Else
                                    m_Length = .AcctString.Length
                                End If
                                Dim str(m_Length - 1) As String
                                Dim i As Integer = 0
                                ' In user-defined mode the characters are copied unchanged.
                                ' Otherwise each character is parsed as an Integer and passed
                                ' through Num_Str(..., True).
                                If .UserDefineChage Then
                                    GoTo IsUserDefineChage
                                End If
                                While i < m_Length
                                    Try
                                        ' A character that does not parse as an Integer, such as a
                                        ' decimal point, is logged and replaced by Num_Str(0,
                                        ' True), so one bad character does not stop the grid.
                                        myAcctStr = .Num_Str(CType(.AcctString(i).ToString, Integer), True)
                                    Catch ex As Exception
                                        WriteErrorLogs(ex.ToString)
                                        myAcctStr = .Num_Str(CType(0, Integer), True)
                                    End Try
                                    ' Stored back to front, as in the currency grid. Example:
                                    ' AcctString "12" in 4 columns gives str = "2","1", and cells
                                    ' 2 and 3 show 1 and 2 while cells 0 and 1 fall past str and
                                    ' stay blank.
                                    str(m_Length - i - 1) = myAcctStr
                                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                                End While
                                GoTo TodoTotal
IsUserDefineChage:
                                While i < m_Length
                                    str(m_Length - i - 1) = .AcctString(i).ToString
                                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                                End While
TodoTotal:
                                ' TrimStr is str with CustomString appended as one extra last
                                ' element, which places it just left of the digits when shown.
                                ' Example: "12" gives TrimStr = "2","1",custom, length 3.
                                If .CustomString <> "" Then
                                    TrimStr = New String(str.Length) {}
                                    str.CopyTo(TrimStr, 0)
                                    TrimStr(TrimStr.Length - 1) = .CustomString
                                End If
                                While start < LoopNum
                                    Dim pPoint As Point = New Point(start * AcctStrWidth + bRect.X, bRect.Y)
                                    Dim pRect As Rectangle = New Rectangle(pPoint.X, pPoint.Y, AcctStrWidth, AcctHeight)
                                    Dim StrArry As ArrayList = New ArrayList
                                    Dim TrimChar() As String
                                    Dim NewTrimStr As String
                                    Dim w As Integer
                                    ' Column captions come either from UserDefine, padded with ""
                                    ' up to LoopNum, or from the SetTop..SetUp range of AcctStr.
                                    ' In the AcctStr case, SetTop greater than SetUp returns from
                                    ' the whole method.
                                    If .UserDefineChage = True Then
                                        TrimChar = New String(.UserDefine.Length) {}
                                        For w = 0 To .UserDefine.Length - 1
                                            StrArry.Add(.UserDefine(w))
                                        Next
                                        NewTrimStr = ""
                                        If LoopNum > .UserDefine.Length Then
                                            For q As Integer = 0 To LoopNum - StrArry.Count - 1
                                                StrArry.Add(NewTrimStr)
                                            Next
                                        End If
                                    Else
                                        TrimChar = AcctStr.Split(",")
                                        If .SetTop > .SetUp Then Return
                                        For w = .SetTop To .SetUp
                                            StrArry.Add(TrimChar(w))
                                        Next
                                    End If
                                    Dim newStr1 As String = String.Format(CType(StrArry(start), String))
                                    ' Each cell is split around its midpoint, moved right by
                                    ' CM_Pixel(.AcctWidth, 96). Example: width 40 and an offset of
                                    ' 5 make pRect2 the left 25 px and pRect1 the 15 px after it.
                                    ' The caption goes in pRect1 and the digit in pRect2.
                                    Dim pRect1 As Rectangle = New Rectangle(pRect.X + Convert.ToInt16(Convert.ToDouble(pRect.Width / 2) + CM_Pixel(.AcctWidth, 96)), pRect.Y, Convert.ToInt16(Convert.ToDouble(pRect.Width / 2) - CM_Pixel(.AcctWidth, 96)), pRect.Height)
                                    Dim pRect2 As Rectangle = New Rectangle(pRect.X, pRect.Y, Convert.ToInt16(Convert.ToDouble(pRect.Width / 2) + CM_Pixel(.AcctWidth, 96)), pRect.Height)
                                    ' Only with PrintBorderStyle is the caption half filled with
                                    ' BackColors and labelled in the form's Font, and the digit
                                    ' half filled with MBackColors. Without it, only the digit
                                    ' text is drawn.
                                    If .PrintBorderStyle Then
                                        myGrap.FillRectangle(New SolidBrush(.BackColors), pRect1)
                                        myGrap.DrawString(newStr1, Me.Font, New SolidBrush(.ForeColors), pRect1, Format)
                                        myGrap.FillRectangle(New SolidBrush(.MBackColors), pRect2) '将单元格分为二个字符串，添加第二个字符串
                                    End If
                                    Try
                                        If .CustomString <> "" Then
                                            ' With AllPrefix on, both lists are TrimStr followed
                                            ' by LoopNum-TrimStr.Length+1 more copies of
                                            ' CustomString. Example: TrimStr length 3 and 4
                                            ' columns give "2","1",C,C,C. Cells 0 and 1 show C in
                                            ' PrefixFont and black, and cells 2 and 3 show 1 and
                                            ' 2.
                                            If .AllPrefix Then
                                                Dim SetStrArr As New ArrayList
                                                Dim PrefixStrArr As New ArrayList
                                                For i = 0 To TrimStr.Length - 1
                                                    SetStrArr.Add(TrimStr(i))
                                                    PrefixStrArr.Add(TrimStr(i))
                                                Next
                                                For i = 0 To LoopNum - TrimStr.Length
                                                    SetStrArr.Add(.CustomString)
                                                    PrefixStrArr.Add(.CustomString)
                                                Next
                                                If start <= LoopNum - TrimStr.Length Then
                                                    myGrap.DrawString(CType(PrefixStrArr(LoopNum - start - 1), String), .PrefixFont, System.Drawing.Brushes.Black, pRect2, Format)
                                                Else
                                                    myGrap.DrawString(CType(SetStrArr(LoopNum - start - 1), String), .Fonts, New SolidBrush(.MForeColors), pRect2, Format)
                                                End If
                                            Else
                                                ' Without AllPrefix, only cell
                                                ' LoopNum-TrimStr.Length shows CustomString in
                                                ' PrefixFont and black. Example: with 4 columns that
                                                ' is cell 1, giving blank, C, 1, 2, because cell 0
                                                ' falls past TrimStr.
                                                If start = LoopNum - TrimStr.Length Then
                                                    myGrap.DrawString(TrimStr(TrimStr.Length - 1), .PrefixFont, System.Drawing.Brushes.Black, pRect2, Format)
                                                Else
                                                    myGrap.DrawString(TrimStr(LoopNum - start - 1), .Fonts, New SolidBrush(.MForeColors), pRect2, Format)
                                                End If
                                            End If
                                        Else
                                            ' With no CustomString, the reversed str is shown
                                            ' right-aligned in MForeColors. The empty Catch below
                                            ' leaves cells that fall past str blank.
                                            myGrap.DrawString(str(LoopNum - start - 1), .Fonts, New SolidBrush(.MForeColors), pRect2, Format)
                                        End If
                                    Catch
                                    End Try
                                    System.Math.Max(System.Threading.Interlocked.Increment(start), start - 1)
                                End While
                            End If
                        End With
                    Case "PassWord"
                        Dim sctLabel As mLabels = CType(selControl, mLabels)
                        With sctLabel
                            If .IsPrint = True Then
                                Dim myBrush As Brush = New SolidBrush(CType(.lblMylabel.ForeColor, Color))
                                Dim Format As New StringFormat
                                Dim bRect As RectangleF = New RectangleF(.Location.X - xx, .Location.Y - yy, .Width, .Height)
                                Dim strText As String
                                Format.Alignment = StringAlignment.Near
                                strText = .lblMylabel.Text
                                ' When the label text is empty or only spaces, the contents of the
                                ' form's _txtpwdBox are printed instead. Text is aligned Near
                                ' horizontally and keeps the default top vertical alignment.
                                If strText.Trim = "" Then
                                    strText = Me._txtpwdBox.Text
                                End If
                                myGrap.DrawString(strText, .lblMylabel.Font, myBrush, bRect, Format)
                            End If
                        End With
                    Case "QRCode"
                        Dim sctLabel As QRCode = CType(selControl, QRCode)
                        With sctLabel
                            If .IsPrint = True Then
                                If Not .pbQRCode.BackgroundImage Is Nothing Then
                                    ' The QR image is copied, drawn stretched to the control's
                                    ' size, and the copy is then disposed.
                                    Dim bmp As Bitmap = New Bitmap(.pbQRCode.BackgroundImage)
                                    myGrap.DrawImage(bmp, .Location.X - xx, .Location.Y - yy, .Width, .Height)
                                    bmp.Dispose()
                                End If
                            End If
                        End With
                End Select
            Next
            ' Shapes are drawn after all controls, so they cover any control they cross. Each row
            ' supplies position, size, print flag, ARGB colour, pen width and dash type.
            For I As Integer = 0 To _drawDt.Rows.Count - 1
                nX = vNes(_drawDt.Rows(I).Item("FLeft"))
                nY = vNes(_drawDt.Rows(I).Item("FTop"))
                nWidth = vNes(_drawDt.Rows(I).Item("FWidth"))
                nHeight = vNes(_drawDt.Rows(I).Item("FHeight"))
                bIsPrint = _drawDt.Rows(I).Item("FIsPrint")
                cLineColor = System.Drawing.Color.FromArgb(vNes(_drawDt.Rows(I).Item("FLineColor")))
                nLineWidth = vNes(_drawDt.Rows(I).Item("FLineWidth"))
                nLineType = vNes(_drawDt.Rows(I).Item("FLineType"))
                Select Case Nes(_drawDt.Rows(I).Item("FType"))
                    Case "Line"
                        If bIsPrint = True Then
                            '画线
                            Dim mPen As Pen = New Pen(cLineColor, nLineWidth)
                            ' Dash types 0 to 4 map to Solid, Dash, Dot, DashDot and DashDotDot.
                            ' Any other value keeps the Pen's default solid line.
                            Select Case nLineType
                                Case 0
                                    mPen.DashStyle = Drawing2D.DashStyle.Solid
                                Case 1
                                    mPen.DashStyle = Drawing2D.DashStyle.Dash
                                Case 2
                                    mPen.DashStyle = Drawing2D.DashStyle.Dot
                                Case 3
                                    mPen.DashStyle = Drawing2D.DashStyle.DashDot
                                Case 4
                                    mPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                            End Select
                            ' For a line, FWidth and FHeight are the end point, not a size, and
                            ' both ends get the offset. Example: FLeft 10, FTop 20, FWidth 200,
                            ' FHeight 20 draw a horizontal line from (10,20) to (200,20).
                            myGrap.DrawLine(mPen, nX - xx, nY - yy, nWidth - xx, nHeight - yy)
                            '释放分配的所有资源
                            mPen.Dispose()
                        End If
                    ' The FType text must match "Retangle" exactly as spelled here. In this case
                    ' FWidth and FHeight are the width and height, and only the corner is offset.
                    Case "Retangle"
                        If bIsPrint = True Then
                            lineRect.X = nX - xx
                            lineRect.Y = nY - yy
                            lineRect.Width = nWidth
                            lineRect.Height = nHeight
                            Dim myPen As Pen = New Pen(cLineColor, nLineWidth)
                            Select Case nLineType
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
                            myGrap.DrawRectangle(myPen, lineRect)
                            '释放分配的所有资源
                            myPen.Dispose()
                        End If
                    Case Else
                End Select
            Next
            Dim sFormat As New StringFormat
            ' When CheckSoftDog returns False, a large centred notice in a 55-point font is drawn
            ' over a backWidth × backHeight box at (-xx,-yy), which lines it up with the
            ' background.
            If CheckSoftDog() = False Then
                Dim sShow As String = "本软件未授权"
                Dim myFont As New Font("宋体", 55)
                Dim bShowRect As New Rectangle(-xx, -yy, backWidth, backHeight)
                sFormat.Alignment = StringAlignment.Center
                sFormat.LineAlignment = StringAlignment.Center
                myGrap.DrawString(sShow, myFont, New SolidBrush(Color.Black), bShowRect, sFormat)
            End If
            ' When BCancel is set, a red voided-document notice in a 20-point font is drawn. It
            ' shares sFormat with the block above, whose centring is set only there. When that
            ' block is skipped, the notice starts at the box's top-left corner.
            If BCancel Then
                Dim sShow As String = "单据已作废"
                Dim myFont As New Font("宋体", 20)
                Dim bShowRect As New Rectangle(-xx, -yy, backWidth, backHeight)
                myGrap.DrawString(sShow, myFont, New SolidBrush(Color.Red), bShowRect, sFormat)
            End If
        Catch ex As Exception
            ' The error is logged before the message is shown, so the log keeps the full exception
            ' text even if the message is dismissed.
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "45003", "生成打印/预览页面出错。", "")
        End Try
    End Sub

End Class
