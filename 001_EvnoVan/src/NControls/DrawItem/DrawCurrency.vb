Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem

    ''' <summary>
    ''' 金额框(录入时为 AcctCuy)：从最高位(MaxDigit)到最低位(MinDigit)每位一格，可显示金额栏标题。
    ''' 位序号是 AcctStr 的下标，默认 7(万) 到 11(元)。
    ''' </summary>
    <Serializable()> _
    Public Class DrawCurrency
        Inherits DrawRectItem

        ''' <summary>
        ''' Each comma-separated entry is one digit place, and _MaxDigit and _MinDigit are indexes
        ''' into this list. Index 11 is the yuan place and index 12 is the first fractional place,
        ''' so Draw paints the boundary before index 12 in red.
        ''' </summary>
        Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
        Private _Fonts As String = "宋体,9pt"
        ''' <summary>
        ''' The highest place index must not exceed _MinDigit. If it does, Draw finds a non-positive
        ''' cell count and paints only the white frame. With the defaults 7 and 11, there are five
        ''' cells.
        ''' </summary>
        Private _MaxDigit As Integer = 7
        Private _MinDigit As Integer = 11
        ''' <summary>
        ''' Stored as an integer flag rather than a Boolean. It is converted through bNes for the
        ''' control. Draw checks it against zero directly, and zero means the header row with place
        ''' names is painted.
        ''' </summary>
        Private _IsMoneyCol As Integer = 0
        Private _MoneySymbol As String = "￥"
        Private _ForeColors As Color = Color.Black
        Private _FExpression As String = ""
        ''' <summary>
        ''' An integer flag like _IsMoneyCol. It is only passed on, through bNes, as the control's
        ''' PrintBorderStyle.
        ''' </summary>
        Private _PrintBorder As Integer = 0
        Private _FTab As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            MyBase.New(x, y, w, h)
        End Sub

        <Category("显示"), DisplayName("字体"), Editor(GetType(PropertyGridFontItem), GetType(Drawing.Design.UITypeEditor))> _
        Public Property FFont() As String
            Get
                Return _Fonts
            End Get
            Set(ByVal value As String)
                _Fonts = value
            End Set
        End Property
        <Category("显示"), DisplayName("最高位"), TypeConverter(GetType(PropertyGridMoneyItem))> _
        Public Property MaxDigit() As Integer
            Get
                Return _MaxDigit
            End Get
            Set(ByVal value As Integer)
                _MaxDigit = value
            End Set
        End Property
        <Category("显示"), DisplayName("最低位"), TypeConverter(GetType(PropertyGridMoneyItem))> _
        Public Property MinDigit() As Integer
            Get
                Return _MinDigit
            End Get
            Set(ByVal value As Integer)
                _MinDigit = value
            End Set
        End Property
        <Category("显示"), DisplayName("显示金额栏"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property IsMoneyCol() As Integer
            Get
                Return _IsMoneyCol
            End Get
            Set(ByVal value As Integer)
                _IsMoneyCol = value
            End Set
        End Property
        <Category("显示"), DisplayName("货币符号")> _
        Public Property MoneySymbol() As String
            Get
                Return _MoneySymbol
            End Get
            Set(ByVal value As String)
                _MoneySymbol = value
            End Set
        End Property
        <Category("显示"), DisplayName("字体颜色")> _
        Public Property ForeColors() As Color
            Get
                Return _ForeColors
            End Get
            Set(ByVal value As Color)
                _ForeColors = value
            End Set
        End Property
        <Category("显示"), DisplayName("打印边框"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property IsPrintBorderStyle() As Integer
            Get
                Return _PrintBorder
            End Get
            Set(ByVal value As Integer)
                _PrintBorder = value
            End Set
        End Property
        <Category("杂项"), DisplayName("表达式"), Editor(GetType(PropertyGridExpressionItem), GetType(Drawing.Design.UITypeEditor))> _
        Public Property FExpression() As String
            Get
                Return _FExpression
            End Get
            Set(ByVal value As String)
                _FExpression = value
            End Set
        End Property
        <Category("杂项"), DisplayName("TAB顺序")> _
        Public Property FTab() As Integer
            Get
                Return _FTab
            End Get
            Set(ByVal value As Integer)
                _FTab = value
            End Set
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Currency"
            End Get
        End Property

        Public Overrides ReadOnly Property IconImage() As Image
            Get
                Return GetIconImage("Cuy.jpg")
            End Get
        End Property

        ''' <summary>厘米换算像素，再把金额位数、字体等推给 AcctCuy。</summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            Try
                MyBase.ControlProperty(g)
                If g Is Nothing Then Exit Sub
                ' The cast assumes the caller passes an AcctCuy. Any other control type throws
                ' here, and the Catch below logs the error and reports it with code 28002 instead
                ' of propagating it.
                Dim c As AcctCuy = g
                With c
                    .FName = ControlName
                    ' SetTop and SetUp receive the same place indexes that Draw uses. This keeps
                    ' the designer drawing and the live control on the same digit range.
                    .SetTop = _MaxDigit
                    .SetUp = _MinDigit
                    .ShowLabel = bNes(_IsMoneyCol)
                    .MoneySymbol = _MoneySymbol
                    .ForeColors = _ForeColors
                    .Fonts = ParseFont(_Fonts)
                    .FExpression = _FExpression
                    .PrintBorderStyle = bNes(_PrintBorder)
                    .IsPrint = bNes(IsPrint)
                    .IsLock = bNes(Locked)
                    .FTab = _FTab
                End With
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "28002", "", "")
            End Try
        End Sub

        ''' <summary>"名称,9pt,Style=Bold" 形式的字体文字，解析失败时为宋体 9。</summary>
        Friend Shared Function ParseFont(ByVal s As String) As Font
            Try
                ' The expected form is "name,size,Style=X". The second part is required, and the
                ' third is optional.
                Dim a() As String = s.Split(","c)
                Dim st As FontStyle = FontStyle.Regular
                ' "Style=Bold" becomes "Bold", which Enum.Parse turns into FontStyle.Bold. An
                ' unknown style name throws, and the Catch then falls back to the default font.
                If a.Length > 2 Then st = [Enum].Parse(GetType(FontStyle), a(2).Replace("Style=", "").Trim)
                ' Mid drops the last two characters, assuming a two-letter unit. So "9pt" becomes
                ' "9", giving a 9-point font in family a(0).
                Return New Font(a(0), CSng(Mid(a(1), 1, Len(a(1)) - 2)), st)
            Catch ex As Exception
                ' Any failure, such as a missing size part or a null string, yields the fixed
                ' default font instead of an exception.
                Return New Font("宋体", 9)
            End Try
        End Function

        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                ' While InEdit is set, nothing is painted, not even the selection marks.
                If InEdit Then Exit Sub
                DrawSelection(g)
                Dim r As Rectangle = Rectangle
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Black, r)
                ' The cell count is inclusive of both ends. For example, indexes 7 to 11 give 11 -
                ' 7 + 1 = 5 cells.
                Dim n As Integer = _MinDigit - _MaxDigit + 1
                If n <= 0 OrElse r.Width <= 0 Then Exit Sub
                Dim names() As String = AcctStr.Split(","c)
                ' Cells share the width equally as a Single. For example, a width of 100 with 5
                ' cells gives 20 pixels each, so rounding does not accumulate across cells.
                Dim cellW As Single = r.Width / n
                Dim top As Integer = r.Y
                Dim fmt As New StringFormat
                fmt.Alignment = StringAlignment.Center
                fmt.LineAlignment = StringAlignment.Center
                Using f As Font = ParseFont(_Fonts), br As New SolidBrush(_ForeColors)
                    If _IsMoneyCol = 0 Then
                        ' Integer division reserves the top third for place names. For example, a
                        ' height of 30 puts the separator at Y + 10. When the header is off, top
                        ' stays at r.Y, so the label rectangle has zero height.
                        top = r.Y + r.Height \ 3
                        g.DrawLine(Pens.Black, r.X, top, r.Right, top)
                    End If
                    For i As Integer = 0 To n - 1
                        Dim x As Single = r.X + i * cellW
                        ' The first cell has no left divider because the frame already draws it.
                        ' The line drawn when MaxDigit + i = 12 separates the yuan cell from the
                        ' first fractional cell. This happens only if the range spans index 12,
                        ' such as 7 to 13, where i = 5.
                        If i > 0 Then g.DrawLine(IIf(_MaxDigit + i = 12, Pens.Red, Pens.Black), x, r.Y, x, r.Bottom)
                        ' The bounds check skips labels for indexes past the last entry (13). A
                        ' negative MaxDigit is not guarded, so it throws, and the error is logged
                        ' with code 28001.
                        If _IsMoneyCol = 0 AndAlso _MaxDigit + i <= names.Length - 1 Then
                            g.DrawString(names(_MaxDigit + i), f, br, New RectangleF(x, r.Y, cellW, top - r.Y), fmt)
                        End If
                    Next
                End Using
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "28001", "", "")
            End Try
        End Sub
    End Class

End Namespace
