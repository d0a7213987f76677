Imports CommonClass.ModCommon
Imports System.Drawing.Printing
Imports com.google.zxing

Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form

    ''' <summary>系统表名前缀（S_DisPlay、S_BillManager）</summary>
    Private Const CurSysDBHead As String = "S_"

#Region "单据打印（列表中勾选/选中的票据）"
    ''' <summary>针式打印机走纸：每打印 printPage 张，纵向补 printOffSet 像素（打印设置 OffSet）</summary>
    Private printPage As Integer
    Private printOffSet As Double

    '模板中的是/否标志（-1/0、True/False、1/0）
    Private Function PartFlag(ByVal v As Object) As Boolean
        Dim t As String = Nes(v)
        Return t <> "" AndAlso (t.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse Val(t) <> 0)
    End Function

    '字体：无字体名和字号时为宋体 9 号
    Private Function PartFont(ByVal dr As DataRow) As Font
        Dim sName As String = Nes(dr("FFontName"))
        Dim nSize As Single = vNes(dr("FFontSize"))
        If sName = "" And nSize = 0 Then Return New Font("宋体", 9)
        Dim st As FontStyle = FontStyle.Regular
        Select Case vNes(dr("FFontStyle"))
            Case 1 : st = FontStyle.Bold
            Case 2 : st = FontStyle.Italic
            Case 4 : st = FontStyle.Underline
            Case 8 : st = FontStyle.Strikeout
        End Select
        Return New Font(sName, IIf(nSize > 0, nSize, 9), st)
    End Function

    'FAlignType 两位：第一位纵向（0 上 1 中 2 下），第二位横向（0 左 1 中 2 右）
    Private Function PartFormat(ByVal sAlign As String) As StringFormat
        Dim sf As New StringFormat(StringFormat.GenericTypographic)
        Dim a() As StringAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
        sAlign = sAlign.PadLeft(2, "0"c)
        sf.LineAlignment = a(Math.Min(2, Math.Max(0, CInt(Val(sAlign.Substring(0, 1))))))
        sf.Alignment = a(Math.Min(2, Math.Max(0, CInt(Val(sAlign.Substring(1, 1))))))
        Return sf
    End Function

    'FLineType：0 实线 1 虚线 2 点线 3 点划线 4 双点划线
    Private Function PartPen(ByVal nColor As Integer, ByVal nWidth As Single, ByVal nType As Integer) As Pen
        Dim p As New Pen(Color.FromArgb(nColor), IIf(nWidth > 0, nWidth, 1))
        Dim styles() As Drawing2D.DashStyle = {Drawing2D.DashStyle.Solid, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Dot, Drawing2D.DashStyle.DashDot, Drawing2D.DashStyle.DashDotDot}
        If nType >= 0 And nType <= 4 Then p.DashStyle = styles(nType)
        Return p
    End Function

    ''' <summary>
    ''' 画出票据 pd 的打印/预览页：背景、模板中可打印的各字段（值取自 S_Data）、标签、图片、线和框，
    ''' 最后是未授权和作废提示。打印时位置按页边距与打印偏移、走纸补偿 _offSet 调整，预览时从原点画。
    ''' </summary>
    Private Sub CreatePrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal _PrintView As Boolean)
        Try
            If ev Is Nothing Then Exit Sub
            ' The bill's BillID is preferred; with none, the template NoteID is used to find both
            ' the template file and the stored values.
            Dim sNote As String = IIf(BillID = "", NoteID, BillID)
            ' The template database must open first, because the part list below is read from it;
            ' if it cannot, nothing is drawn.
            If Not OpenConnections(ReadLinkIni_NotePath(sNote), ConnType.Template) Then Exit Sub
            PrintSetingVH(ev, _ImgWidth, _ImgHeight, _PrintView, "")
            Dim dt As DataTable = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(sNote, "'", "''") & "'", ConnType.Template, True).Tables(0)
            Dim dtVal As DataTable = SelectParams("select FGuid,FContext,FIntContext from S_Data where InfoID=? and FNoteID=?", ConnType.DATA, False, pd, sNote)
            If dt Is Nothing OrElse dtVal Is Nothing Then Exit Sub
            ' Stored values are keyed by part FGuid: vals holds the text and amounts holds the
            ' numeric content used by Currency parts.
            Dim vals As New Dictionary(Of String, String), amounts As New Dictionary(Of String, Double)
            For Each dr As DataRow In dtVal.Rows
                vals(Nes(dr("FGuid"))) = Nes(dr("FContext"))
                amounts(Nes(dr("FGuid"))) = vNes(dr("FIntContext"))
            Next
            Dim g As Graphics = ev.Graphics
            Dim mx As Integer = 0, my As Integer = 0
            ' When printing, every position is moved by (-mx, -my). For example, a left margin of
            ' 100 with _X of 20 gives mx = 80, so a part at FLeft 90 is drawn at 11. Preview keeps
            ' the template coordinates.
            If Not _PrintView Then
                mx = ev.MarginBounds.Left - _X
                my = ev.MarginBounds.Top - _Y - _offSet
            End If
            '背景
            If _PrintView Or _PrintBackImg = 0 Then
                If _BackImg IsNot Nothing Then
                    g.DrawImage(_BackImg, -mx, -my, _ImgWidth, _ImgHeight)
                Else
                    g.FillRectangle(New SolidBrush(Color.FromArgb(_BackColor)), -mx, -my, _ImgWidth, _ImgHeight)
                End If
            End If
            For Each dr As DataRow In dt.Rows
                ' Parts not marked for printing are skipped entirely, labels, lines and images
                ' included.
                If Not PartFlag(dr("FIsPrint")) Then Continue For
                Dim sType As String = Nes(dr("FType"))
                Dim x As Integer = vNes(dr("FLeft")) + 1 - mx
                Dim y As Integer = vNes(dr("FTop")) + 1 - my
                ' Width and height get 1 added, as left and top do, and text parts draw into a
                ' rectangle 3 larger again.
                Dim w As Integer = vNes(dr("FWidth")) + 1
                Dim h As Integer = vNes(dr("FHeight")) + 1
                Dim text As String = ""
                ' A part with no stored value gets empty text.
                vals.TryGetValue(Nes(dr("FGuid")), text)
                If text Is Nothing Then text = ""
                Dim font As Font = PartFont(dr)
                Dim fc As Integer = vNes(dr("FForeColors"))
                Dim brush As Brush = IIf(fc = 0, Brushes.Black, New SolidBrush(Color.FromArgb(fc)))
                Dim rect As New Rectangle(x, y, w + 3, h + 3)
                Select Case sType
                    Case "Edit", "DropDown"
                        ' An empty Edit falls back to its template label text, so the label is
                        ' printed where nothing was entered.
                        If sType = "Edit" AndAlso text = "" Then text = Nes(dr("FLabText"))
                        If sType = "Edit" AndAlso text.Trim <> "" Then
                            '金额转换、前缀和后缀与录入界面的 mEdits 相同
                            Dim ed As New mEdits With {.showMode = vNes(dr("FTextMode")), .moneyChangeMode = vNes(dr("FCuyChange")), .BigNumPara = vNes(dr("FPara")), .haveWord = iNes(dr("FWords")), .prefix = vNes(dr("FPre")), .postfix = Nes(dr("FSuf")), .context = text}
                            ed.gChanges()
                            ed.choosePre()
                            text = ed.lblmyHideLabel.Text & ed.getPostfix
                        End If
                        ' Auto-zoom wins over auto-fit; with neither set, line breaks are inserted
                        ' to fit the part's box.
                        If PartFlag(dr("FIsFontAutoZoom")) Then
                            font = setFont(font, w, h, text)
                        ElseIf PartFlag(dr("FIsFontAutoFit")) Then
                            Dim lbl As New Label With {.Width = w, .Height = h, .Font = font}
                            font = setFontAutoFit(font, lbl, New RichTextBox With {.Text = text, .Font = font})
                            text = ResetString(text, lbl)
                        Else
                            text = InsertNewLine(text, w, h, sType)
                        End If
                        g.DrawString(text, font, brush, rect, PartFormat(Nes(dr("FAlignType"))))
                    Case "PassWord"
                        g.DrawString(text, font, brush, New RectangleF(x, y, w, h))
                    Case "Label"
                        g.DrawString(Nes(dr("FLabText")), font, brush, New RectangleF(x, y, w, h), PartFormat(Nes(dr("FAlignType"))))
                        If PartFlag(dr("FIsPrintBorder")) Then g.DrawRectangle(PartPen(Color.Black.ToArgb, 1, vNes(dr("FLineType"))), x, y, w, h)
                    Case "Check"
                        ' Only a stored value of exactly 1 prints the tick.
                        If text = "1" Then g.DrawString("√", font, brush, x, y)
                        If PartFlag(dr("FIsPrintBorder")) Then g.DrawRectangle(Pens.Black, x, y, w, h)
                    Case "Date"
                        ' The value must be year, month and day separated by hyphens. Fewer than
                        ' three parts skips the part, and a non-numeric part throws and ends the
                        ' page in the Catch below.
                        Dim parts() As String = text.Split("-"c)
                        If parts.Length < 3 Then Continue For
                        Dim dd As New Dates(False)
                        With dd
                            .year = CInt(parts(0)) : .month = CInt(parts(1)) : .day = CInt(parts(2))
                            .Width = w : .Height = h : .FFonts = font
                            .dateformat = vNes(dr("FFormatVal"))
                            .datemode = vNes(dr("FDateType"))
                            .tagmode = vNes(dr("FLabFormat"))
                            .showtag = PartFlag(dr("FIsLabCol"))
                            .lblShowYear.Width = vNes(dr("FDYearWidth"))
                            .lblShowMonth.Width = vNes(dr("FDMonthWidth"))
                            .lblShowDay.Width = vNes(dr("FDDayWidth"))
                            ' A month width of exactly 15 hides the month value and its label.
                            If .lblShowMonth.Width = 15 Then .lblShowMonth.Visible = False : .lblMonth.Visible = False
                            Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                            Dim px As Single = x
                            ' The visible value and caption labels are drawn left to right, each
                            ' in its own width, so hiding the month closes the gap.
                            For Each lb As Label In New Label() {.lblShowYear, .lblYear, .lblShowMonth, .lblMonth, .lblShowDay, .lblDay}
                                If Not lb.Visible Then Continue For
                                g.DrawString(lb.Text, font, brush, New RectangleF(px, y, lb.Width, lb.Height), sf)
                                px += lb.Width
                            Next
                        End With
                    Case "Currency", "Split"
                        '每格一位数字，右对齐；金额格数为 FMaxDigit..FMinDigit，可带货币符号和位名标签
                        Dim nTop As Integer = vNes(dr("FMaxDigit")), nUp As Integer = vNes(dr("FMinDigit"))
                        ' For example, FMaxDigit 6 and FMinDigit 13 give 8 cells. A Split part
                        ' with non-zero FTypes uses FCellCount instead.
                        Dim cells As Integer = nUp - nTop + 1
                        If sType = "Split" AndAlso vNes(dr("FTypes")) <> 0 Then cells = vNes(dr("FCellCount"))
                        If cells <= 0 Then Continue For
                        Dim digits As String = text
                        If sType = "Currency" AndAlso text.Trim <> "" Then
                            '金额存在 FIntContext，FContext 是金额格的数字
                            Dim v As Double = amounts(Nes(dr("FGuid")))
                            ' FMinDigit 13 keeps two decimals, 12 keeps one and anything else
                            ' none, and the point is then removed. So 123.45 with 13 becomes
                            ' 12345, and a one-character symbol S in front gives S12345.
                            digits = Replace(Format(v, IIf(nUp = 13, "###0.00", IIf(nUp = 12, "###0.0", "###0"))), ".", "")
                            If v = 0 Then digits = "0"
                            digits = Nes(dr("FMoneySymbol")) & digits
                        End If
                        Dim border As Boolean = PartFlag(dr("FIsPrintBorder"))
                        Dim showLab As Boolean = sType = "Currency" AndAlso PartFlag(dr("FIsMoneyCol"))
                        Dim cw As Integer = w / cells
                        Dim labH As Integer = IIf(showLab, 15, 0)
                        Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        Dim cuy() As String = AcctStr.Split(","c)
                        Dim vc As Integer = IIf(sType = "Currency", vNes(dr("FForeColor")), fc)
                        Dim vb As Brush = IIf(vc = 0, Brushes.Black, New SolidBrush(Color.FromArgb(vc)))
                        For c As Integer = 0 To cells - 1
                            Dim rc As New Rectangle(x + c * cw, y + labH, cw, h - 1 - labH)
                            ' Caption cells take AcctStr entry nTop + c, so the captions line up
                            ' with the amount cells whatever digit range the part covers. They are
                            ' drawn only when borders are on too.
                            If showLab AndAlso border AndAlso nTop + c < cuy.Length Then
                                Dim rl As New Rectangle(x + c * cw, y, cw, labH)
                                g.DrawRectangle(Pens.Black, rl)
                                g.DrawString(cuy(nTop + c), font, vb, rl, sf)
                            End If
                            If border Then g.DrawRectangle(Pens.Black, rc)
                            ' Digits are right-aligned into the cells. With 8 cells and a
                            ' 6-character string, k = c - 2, so cells 0 and 1 stay blank and cell
                            ' 7 gets the last digit.
                            Dim k As Integer = digits.Length - (cells - c)
                            If k >= 0 Then g.DrawString(digits.Substring(k, 1), font, vb, rc, sf)
                        Next
                    Case "QRCode"
                        If text.Trim = "" Then Continue For
                        Dim qr As New MultiFormatWriter()
                        ' The code is encoded larger than the box by the text length in each
                        ' direction, then scaled down into w by h.
                        Dim bmp As Bitmap = qr.toBitmap(qr.encode(text, BarcodeFormat.QR_CODE, w + text.Length, h + text.Length))
                        If bmp IsNot Nothing Then g.DrawImage(bmp, x, y, w, h) : bmp.Dispose()
                    Case "Image"
                        Dim img As Image = getBackImage(vNes(dr("FImg")))
                        If img IsNot Nothing Then
                            Using copy As New Bitmap(img)
                                g.DrawImage(copy, x, y, w, h)
                            End Using
                        End If
                    Case "Line"
                        ' For lines, FWidth and FHeight are the end point, not a size.
                        g.DrawLine(PartPen(vNes(dr("FLineColor")), vNes(dr("FLineWidth")), vNes(dr("FLineType"))), x, y, w - mx, h - my)
                    Case "Retangle"
                        g.DrawRectangle(PartPen(vNes(dr("FLineColor")), vNes(dr("FLineWidth")), vNes(dr("FLineType"))), x, y, w, h)
                End Select
            Next
            ' The unlicensed and voided notices are drawn last, centered on the whole page, so
            ' they sit over every part.
            Dim sFormat As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Dim pageRect As New Rectangle(-mx, -my, _ImgWidth, _ImgHeight)
            If CheckSoftDog() = False Then g.DrawString("本软件未授权", New Font("宋体", 55), Brushes.Black, pageRect, sFormat)
            If _BCancel Then g.DrawString("单据已作废", New Font("宋体", 20), Brushes.Red, pageRect, sFormat)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56015", "生成打印/预览页面出错。", "")
        End Try
    End Sub
#End Region
End Class
