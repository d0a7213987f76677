' Defines a rectangular edit-box item for a drawing surface, with a pixel rectangle, display text,
' font, alignment, number-format and miscellaneous settings exposed to a property grid. Position
' is kept twice: as the pixel rectangle used for drawing and hit testing, and as four double
' fields the grid edits at 96 DPI. ControlProperty reconciles the two through the _posEdited flag
' and copies every setting onto an mEdits control, and ctrlMove places that control inside the
' rectangle. Draw paints the box, its text and, when selected with a transparent fill, a measuring
' overlay. Resizing goes through eight numbered handles, while moving, resizing and the alignment
' helpers change the rectangle when Locked equals 1.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem


#Region "绘制编辑控件"

#Region "控件的序列化"
    <Serializable()> _
Partial Public Class DrawEdits
        Inherits DrawItemBase
        Implements ISerializable

        ''' <summary>
        ''' Pixel bounds of the item. Width or height may be negative after the constructor or
        ''' SetRectangle, until Normalize or the Rectangle setter runs.
        ''' </summary>
        Private m_rectangle As Rectangle
        ''' <summary>
        ''' Both directions pass through GetNormalizedRectangle, so a caller can read and write this
        ''' property with any corner order and always sees a non-negative width and height.
        ''' </summary>
        <DisplayName("位置"), Browsable(False)> _
        Public Property Rectangle() As Rectangle
            Get
                Return GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal Value As Rectangle)
                m_rectangle = GetNormalizedRectangle(Value)
            End Set
        End Property
        Dim _x As Double
        Dim _y As Double
        Dim _width As Double
        Dim _height As Double
        ''' <summary>
        ''' Each of the four position setters below raises this flag. ControlProperty reads it to
        ''' decide whether grid values overwrite the pixel rectangle, then clears it.
        ''' </summary>
        Dim _posEdited As Boolean = False
        Dim _Name As String = ""

        <Browsable(False)> _
        Public Property FName() As String
            Get
                FName = _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        ''' <summary>
        ''' Setting any of FLeft, FTop, FWidth or FHeight changes only the double field and the
        ''' flag; m_rectangle is unchanged until ControlProperty runs.
        ''' </summary>
        <Browsable(True), CategoryAttribute("位置"), DisplayName("左边距")> _
        Public Property FLeft() As Double
            Get
                FLeft = _x
            End Get
            Set(ByVal value As Double)
                _x = value
                _posEdited = True
            End Set
        End Property
        <Browsable(True), CategoryAttribute("位置"), DisplayName("上边距")> _
        Public Property FTop() As Double
            Get
                FTop = _y
            End Get
            Set(ByVal value As Double)
                _y = value
                _posEdited = True
            End Set
        End Property
        <Browsable(True), CategoryAttribute("位置"), DisplayName("宽度")> _
        Public Property FWidth() As Double
            Get
                FWidth = _width
            End Get
            Set(ByVal value As Double)
                _width = value
                _posEdited = True
            End Set
        End Property
        <Browsable(True), CategoryAttribute("位置"), DisplayName("高度")> _
        Public Property FHeight() As Double
            Get
                FHeight = _height
            End Get
            Set(ByVal value As Double)
                _height = value
                _posEdited = True
            End Set
        End Property
        '绘制对象外观
        Dim _Fonts As String = "宋体,9pt"
        Dim _StrText As String = ""
        ''' <summary>
        ''' Default alignment values: vertical 1 draws text centred vertically and horizontal 0
        ''' draws it at the left, following the Select Case mappings in Draw.
        ''' </summary>
        Dim _AlignV As Integer = 1
        Dim _AlignH As Integer = 0
        Dim _FBackColor As Color = Color.White
        Dim _ShowMode As Integer
        Dim _MoneyMode As Integer
        Dim _FPara As Integer
        Dim _IsWord As Boolean = True
        Dim _FPre As Integer
        Dim _FSuf As String = ""

        <Browsable(True), CategoryAttribute("显示"), DisplayName("内容")> _
Public Property StrText() As String
            Get
                StrText = _StrText
            End Get
            Set(ByVal value As String)
                _StrText = value
            End Set
        End Property
        ''' <summary>
        ''' The font is stored as a comma-separated string of family, size with a two-character
        ''' unit, and an optional third part such as "Style=Bold", for example the default "宋体,9pt".
        ''' Draw and ControlProperty parse it by splitting on commas.
        ''' </summary>
        <EditorAttribute(GetType(PropertyGridFontItem), _
        GetType(Drawing.Design.UITypeEditor)), CategoryAttribute("显示"), Browsable(True), DisplayName("字体")> _
        Public Property FFont() As String
            Get
                FFont = _Fonts
            End Get
            Set(ByVal value As String)
                _Fonts = value
            End Set
        End Property

        Private _IsFontAutoZoom As Boolean = False
        ''' <summary>
        ''' The grid value is encoded as 0 for true and 1 for false, matching the other
        ''' PropertyGridBoolItem properties in this class; the stored Boolean is the reverse of a
        ''' plain 0/1 reading.
        ''' </summary>
        <Browsable(True), CategoryAttribute("显示"), DisplayName("字体自动缩放"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property FIsFontAutoZoom() As Integer
            Get
                Return IIf(_IsFontAutoZoom, 0, 1)
            End Get
            Set(ByVal value As Integer)
                _IsFontAutoZoom = IIf(value = 0, True, False)
            End Set
        End Property
        ''' <summary>
        ''' ControlProperty clears _IsFontAutoZoom whenever this one is true, so the two cannot both
        ''' stay on after a sync.
        ''' </summary>
        Private _IsFontAutoFit As Boolean = False
        <Browsable(True), CategoryAttribute("显示"), DisplayName("自动适应"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Overrides Property FIsFontAutoFit() As Integer
            Get
                Return IIf(_IsFontAutoFit, 0, 1)
            End Get
            Set(ByVal value As Integer)
                _IsFontAutoFit = IIf(value = 0, True, False)
            End Set
        End Property

        ''' <summary>
        ''' Read in Draw against the LV enum values 0, 1 and 2 for top, centre and bottom.
        ''' </summary>
        <DisplayName("垂直对齐"), TypeConverter(GetType(PropertyGridAlginHItem)), CategoryAttribute("显示"), Browsable(True)> _
        Public Property AlignV() As Integer
            Get
                Return _AlignV
            End Get
            Set(ByVal Value As Integer)
                _AlignV = Value
            End Set
        End Property
        <DisplayName("水平对齐"), TypeConverter(GetType(PropertyGridAlginVItem)), CategoryAttribute("显示"), Browsable(True)> _
Public Property AlignH() As Integer
            Get
                Return _AlignH
            End Get
            Set(ByVal Value As Integer)
                _AlignH = Value
            End Set
        End Property
        <DisplayName("背景颜色"), CategoryAttribute("显示"), Browsable(True)> _
Public Property FBackColor() As Color
            Get
                Return _FBackColor
            End Get
            Set(ByVal Value As Color)
                _FBackColor = Value
            End Set
        End Property
        ''' <summary>
        ''' ControlProperty uses ShowMode 1 as the case that keeps the money conversion, parameter
        ''' and IsWord settings; every other value resets them.
        ''' </summary>
        <Browsable(True), CategoryAttribute("格式"), DisplayName("输入模式"), TypeConverter(GetType(PropertyGridTModeItem))> _
        Public Overrides Property ShowMode() As Integer
            Get
                Return _ShowMode
            End Get
            Set(ByVal Value As Integer)
                _ShowMode = Value
            End Set
        End Property
        <Browsable(True), CategoryAttribute("格式"), DisplayName("金额转换"), TypeConverter(GetType(PropertyGridMoneyFormatItem))> _
        Public Property MoneyMode() As Integer
            Get
                Return _MoneyMode
            End Get
            Set(ByVal Value As Integer)
                _MoneyMode = Value
            End Set
        End Property
        <Browsable(True), CategoryAttribute("格式"), DisplayName("格式参数"), TypeConverter(GetType(PropertyGridParaItem))> _
      Public Property FPara() As Integer
            Get
                Return _FPara
            End Get
            Set(ByVal Value As Integer)
                _FPara = Value
            End Set
        End Property
        ''' <summary>
        ''' Uses the same encoding as the other Boolean grid items: 0 means the underlying flag is
        ''' true.
        ''' </summary>
        <Browsable(True), CategoryAttribute("格式"), DisplayName("角位加整"), TypeConverter(GetType(PropertyGridBoolItem))> _
     Public Property IsWord() As Integer
            Get
                Return IIf(_IsWord, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _IsWord = IIf(Value = 0, True, False)
            End Set
        End Property
        '格式
        Dim _FFormat As Integer, _FRound As Integer
        ''' <summary>
        ''' When this is 0, ControlProperty sends format 0 to the control regardless of FFormats.
        ''' </summary>
        <Browsable(True), CategoryAttribute("格式"), TypeConverter(GetType(PropertyGridRounds)), DisplayName("取数方式")> _
Public Overrides Property FRounds() As Integer
            Get
                Return _FRound
            End Get
            Set(ByVal Value As Integer)
                _FRound = Value
            End Set
        End Property
        <Browsable(True), CategoryAttribute("格式"), TypeConverter(GetType(PropertyGridFormats)), DisplayName("格式")> _
Public Property FFormats() As Integer
            Get
                Return _FFormat
            End Get
            Set(ByVal Value As Integer)
                _FFormat = Value
            End Set
        End Property
        <Browsable(True), CategoryAttribute("格式"), TypeConverter(GetType(PropertyGridPreItem)), DisplayName("前缀")> _
Public Property FPre() As Integer
            Get
                Return _FPre
            End Get
            Set(ByVal Value As Integer)
                _FPre = Value
            End Set
        End Property
        <Browsable(True), CategoryAttribute("格式"), DisplayName("后缀")> _
Public Property FSuf() As String
            Get
                Return _FSuf
            End Get
            Set(ByVal Value As String)
                _FSuf = Value
            End Set
        End Property

        '杂项
        Public InEdit As Boolean = False
        ''' <summary>
        ''' The expression string and the auto-number flag are passed to the mEdits control
        ''' unchanged in ControlProperty.
        ''' </summary>
        Dim _FExpression As String = "", _FAutoID As Boolean = False
        '表达式
        <CategoryAttribute("杂项"), DisplayName("表达式"), EditorAttribute(GetType(PropertyGridExpressionItem), _
                 GetType(Drawing.Design.UITypeEditor))> _
        Public Property FExpression() As String
            Get
                FExpression = _FExpression
            End Get
            Set(ByVal value As String)
                _FExpression = value
            End Set
        End Property
        '自增编号
        <Browsable(True), CategoryAttribute("杂项"), DisplayName("自增编号"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property FAutoID() As Integer
            Get
                Return IIf(_FAutoID, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _FAutoID = IIf(Value = 0, True, False)
            End Set
        End Property
        ''' <summary>
        ''' Grid value 0 sets _FNow true and 1 sets it false, the same encoding as the other Boolean
        ''' items.
        ''' </summary>
        Dim _FNow As Boolean = False
        <Category("杂项"), TypeConverter(GetType(PropertyGridBoolItem)), Browsable(True), DisplayName("当前日期")> _
        Public Overrides Property FNow() As Integer
            Get
                Return IIf(_FNow, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _FNow = IIf(Value = 0, True, False)
            End Set
        End Property
        Dim _FNowFormat As Integer
        <Browsable(True), CategoryAttribute("杂项"), DisplayName("日期格式"), TypeConverter(GetType(PropertyGridNowFormat))> _
                Public Property FNowFormat() As Integer
            Get
                Return _FNowFormat
            End Get
            Set(ByVal Value As Integer)
                _FNowFormat = Value
            End Set
        End Property

        Dim _FTab As Integer
        <Browsable(True), CategoryAttribute("杂项"), DisplayName("TAB顺序")> _
Public Property FTab() As Integer
            Get
                Return _FTab
            End Get
            Set(ByVal Value As Integer)
                _FTab = Value
            End Set
        End Property

        ''' <summary>
        ''' Synchronises the item's own fields first and then, if a control is supplied, copies them
        ''' onto it. The item side runs even when g is Nothing, so callers can use this with Nothing
        ''' just to refresh the position fields and normalise dependent settings. Any exception is
        ''' logged and reported with code 20006, and the remaining assignments are skipped.
        ''' </summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            Try
                ' Any value typed into the property grid overrides the current pixel rectangle.
                ' Otherwise the centimetre fields are refreshed from the pixel rectangle.
                If _posEdited Then
                    ' Example: if the grid left value converts to 38 pixels, X becomes 38 and the
                    ' next Draw or ControlProperty without edits recomputes _x from that pixel
                    ' value. The resulting pixel value is rounded to the integer Rectangle field,
                    ' so a typed value may read back slightly differently.
                    m_rectangle.X = CM_Pixel(_x, 96)
                    m_rectangle.Y = CM_Pixel(_y, 96)
                    m_rectangle.Width = CM_Pixel(_width, 96)
                    m_rectangle.Height = CM_Pixel(_height, 96)
                    _posEdited = False
                Else
                    _x = Pixel_CM(m_rectangle.X, 96)
                    _y = Pixel_CM(m_rectangle.Y, 96)
                    _width = Pixel_CM(m_rectangle.Width, 96)
                    _height = Pixel_CM(m_rectangle.Height, 96)
                End If
                ' ControlName comes from the base class and overwrites whatever FName was set to.
                FName = ControlName
                Me.ShowMode = _ShowMode
                ' Outside mode 1 the format fields are forced to their neutral values (no money
                ' conversion, parameter 0, IsWord grid value 1 meaning false), so switching modes
                ' discards earlier choices rather than hiding them.
                If _ShowMode <> 1 Then
                    MoneyMode = 0
                    FPara = 0
                    IsWord = 1
                Else
                    MoneyMode = _MoneyMode
                    FPara = _FPara
                    IsWord = iNes(_IsWord)
                End If
                ' Auto-fit takes precedence over auto-zoom; turning auto-fit on through the grid
                ' switches auto-zoom off at the next sync.
                If _IsFontAutoFit Then
                    _IsFontAutoZoom = False
                End If
                Dim _FontArray() As String
                Dim SplitArray() As Char = {","c}
                Dim myFont As Font
                ' The font string is parsed only to test it: a Font is built and immediately
                ' disposed. A string without a comma, or with a size that does not convert once
                ' its last two characters are removed, lands in the catch and the stored font
                ' reverts to "宋体,9pt". The optional style part is not checked here.
                Try
                    _FontArray = _Fonts.Split(SplitArray)
                    myFont = New Font(_FontArray(0), CType(Mid(_FontArray(1), 1, Len(_FontArray(1)) - 2), Single))
                    myFont.Dispose()
                Catch ex As Exception
                    Call WriteErrorLogs(ex.ToString)
                    _Fonts = "宋体,9pt"
                End Try

                ' Everything below needs a control; with Nothing the method has already updated
                ' the item's own state.
                If g Is Nothing Then Exit Sub
                ' The assignment requires g to be an mEdits; any other control type raises an
                ' exception, which the outer catch logs and reports.
                Dim e As mEdits = g
                With e
                    .FName = ControlName
                    .context = _StrText
                    ' The & operator joins the two integers as text, so vertical 1 and horizontal
                    ' 0 produce "10" and vertical 2 with horizontal 2 produces "22".
                    .WordAlign = _AlignV & _AlignH
                    .backgroudColor = _FBackColor
                    '输入模式
                    .showMode = _ShowMode
                    ' Mirrors the reset applied to the item's own fields above, using the
                    ' control's enumeration values for none and No.
                    If _ShowMode <> 1 Then
                        .moneyChangeMode = mEdits.moneyChanges.none
                        .BigNumPara = 0
                        .haveWord = mEdits.haveWords.No
                    Else
                        '金额方式
                        .moneyChangeMode = _MoneyMode
                        '参数
                        .BigNumPara = _FPara
                        .haveWord = iNes(_IsWord) '角位加整
                    End If
                    '前缀
                    .prefix = _FPre
                    '后缀
                    .postfix = _FSuf
                    '锁定
                    .IsLock = bNes(Me.Locked)
                    ' Locked and IsPrint come from the base class and are converted with bNes
                    ' before being handed to the control. FIsFontAutoZoom is passed in its 0/1
                    ' grid encoding.
                    .IsPrint = bNes(Me.IsPrint)
                    '自动缩放
                    .IsFontAutoZoom = bNes(Me.FIsFontAutoZoom)
                    .FExpression = _FExpression
                    .FAutoID = _FAutoID
                    .FNow = _FNow
                    .FNowFormat = _FNowFormat

                    .FTab = _FTab

                    '取数方式
                    .FRounds = _FRound
                    ' A rounding mode of 0 always sends format 0, so a format chosen in the grid
                    ' has no effect on the control until a rounding mode is selected.
                    If _FRound = 0 Then
                        .FFormats = 0
                    Else
                        .FFormats = _FFormat
                    End If
                End With

            Catch ex As Exception
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20006", "", "")
            End Try
        End Sub
        ''' <summary>
        ''' Fixed type name for this item, independent of ControlName or FName.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Edit"
            End Get
        End Property
        Public Overrides ReadOnly Property IconImage() As System.Drawing.Image
            Get
                Return GetIconImage("rectangle.png")
            End Get
        End Property


        ''' <summary>
        ''' Stores the bounds exactly as given without normalising, so a negative width or height
        ''' survives until Normalize or the Rectangle setter is used.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            MyBase.New()
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        ''' <summary>
        ''' Paints in three layers: an optional selection overlay, then the filled and outlined box,
        ''' then the text. Failures are logged and reported with code 20001 and leave the rest of
        ''' the paint undone.
        ''' </summary>
        Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
            Try
                ' While InEdit is True nothing is painted.
                If Not InEdit Then

                    ' The overlay appears only for a selected item whose FillColor is Transparent;
                    ' a selected item with any other fill gets no guide lines, label or dotted
                    ' outline.
                    If Me.Selected = True AndAlso FillColor = Color.Transparent Then
                        Using myBrush As New SolidBrush(Color.FromArgb(60, Color.White))
                            Using p As New Pen(Color.Black)
                                p.DashStyle = DashStyle.Dash
                                p.DashPattern = New Single() {3, 3}
                                ' The two dashed lines run from the left edge of the surface and
                                ' from its top edge to the item's top-left corner, marking its
                                ' offsets.
                                g.DrawLine(p, 0, m_rectangle.Y, m_rectangle.X, m_rectangle.Y)
                                g.DrawLine(p, m_rectangle.X, 0, m_rectangle.X, m_rectangle.Y)
                                Using myfnt As New Font("Verdana", 7)
                                Dim fntsize As Integer = myfnt.Height
                                Dim strPoint As Point
                                ' The position label goes above the box unless there is not enough
                                ' room. Example: with a 7-point Verdana height of about 11 pixels,
                                ' an item at Y=5 and height 40 has its label drawn at Y=47, just
                                ' below the box, while an item at Y=100 has it at about Y=84.
                                If m_rectangle.Y < fntsize Then
                                    strPoint = New Point(m_rectangle.X, m_rectangle.Y + m_rectangle.Height + 2)
                                Else
                                    strPoint = New Point(m_rectangle.X + 2, m_rectangle.Y - fntsize - 5)
                                End If
                                g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", _
                                                           Pixel_CM(m_rectangle.X, 96), Pixel_CM(m_rectangle.Y, 96), Pixel_CM(m_rectangle.Width, 96), Pixel_CM(m_rectangle.Height, 96)), _
                                                                myfnt, Brushes.Blue, strPoint)
                                End Using
                                ' The centimetre fields are rewritten from the pixel rectangle
                                ' here while the item is selected with a transparent fill, and in
                                ' ControlProperty when no position was typed. ControlProperty
                                ' converts typed ones back at the same 96 DPI, so both directions
                                ' must keep that DPI.
                                _x = Pixel_CM(m_rectangle.X, 96)
                                _y = Pixel_CM(m_rectangle.Y, 96)
                                _width = Pixel_CM(m_rectangle.Width, 96)
                                _height = Pixel_CM(m_rectangle.Height, 96)

                                ' The outer dotted rectangle is inflated by 3 pixels on every
                                ' side, so a 100 by 40 box at (10,20) gets an outline from (7,17)
                                ' sized 106 by 46, plus one on the exact bounds.
                                Using myPen As New Pen(Color.Black, 1)
                                    myPen.DashStyle = DashStyle.Dot
                                    g.DrawRectangle(myPen, New Rectangle(m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6))
                                    g.DrawRectangle(myPen, New Rectangle(m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height))
                                End Using
                            End Using
                        End Using
                    End If

                    ' LineColor and LineWidth come from the base class and set the border pen. The
                    ' background fill uses FBackColor, not FillColor.
                    Using Pen As New Pen(LineColor, LineWidth)
                        '绘制控件外观
                        Using bgBrush As New SolidBrush(FBackColor)
                            ' Filling and outlining use the normalised rectangle so that negative
                            ' sizes still paint, whereas the text below is laid out in m_rectangle
                            ' as stored.
                            g.FillRectangle(bgBrush, GetNormalizedRectangle(m_rectangle))
                        End Using
                        g.DrawRectangle(Pen, GetNormalizedRectangle(m_rectangle))
                        '处理文字显示
                        If Not StrText = "" Then

                            ' The catch below falls back to 宋体 9 if FFont cannot be parsed.
                            Dim myFont As Font = Nothing
                            Try
                                Dim m_FontArray() As String
                                Dim SplitArray() As Char = {","c}
                                m_FontArray = FFont.Split(SplitArray)
                                ' The size part loses its last two characters before conversion,
                                ' so "9pt" becomes 9 and "10.5pt" becomes 10.5. A missing size
                                ' part or one too short for this raises an exception and the catch
                                ' substitutes 宋体 9.
                                Dim sSize As Single = CType(Mid(m_FontArray(1), 1, Len(m_FontArray(1)) - 2), Single)
                                Dim Styles As FontStyle
                                ' A third comma part such as "Style=Bold" is optional. Without it,
                                ' or with an unrecognised style, Styles stays Regular.
                                If m_FontArray.Length > 2 Then
                                Select Case m_FontArray(2)
                                    Case "Style=Bold"
                                        Styles = FontStyle.Bold
                                    Case "Style=Italic"
                                        Styles = FontStyle.Italic
                                    Case "Style=Regular"
                                        Styles = FontStyle.Regular
                                    Case "Style=Strikeout"
                                        Styles = FontStyle.Strikeout
                                    Case "Style=Underline"
                                        Styles = FontStyle.Underline
                                End Select
                                End If
                                ' Styles starts as the default FontStyle value, Regular, so it is
                                ' Regular unless a recognised third part set it.
                                myFont = New Font(m_FontArray(0), sSize, Styles)
                            Catch ex As Exception
                                Call WriteErrorLogs(ex.ToString)
                                myFont = New Font("宋体", 9)
                            End Try

                            ' AlignV and AlignH are matched by value against the enums: 0 maps to
                            ' Near, 1 to Center and 2 to Far. Any other value leaves that axis at
                            ' the StringFormat default, Near.
                            Using strFmt As New StringFormat
                            ' 设置文本垂直对齐属性
                            Select Case AlignV
                                Case LV.left
                                    '向上对齐
                                    strFmt.LineAlignment = StringAlignment.Near
                                Case LV.center
                                    '垂直居中
                                    strFmt.LineAlignment = StringAlignment.Center
                                Case LV.right
                                    '向下对齐
                                    strFmt.LineAlignment = StringAlignment.Far
                            End Select
                            ' Horizontal placement uses the LH values the same way: 0 left, 1
                            ' centre, 2 right.
                            Select Case AlignH
                                Case LH.top
                                    '水平向左对齐
                                    strFmt.Alignment = StringAlignment.Near
                                Case LH.center
                                    '水平向中对齐
                                    strFmt.Alignment = StringAlignment.Center
                                Case LH.bottom
                                    '水平向右对齐
                                    strFmt.Alignment = StringAlignment.Far
                            End Select
                            ' Text is black regardless of LineColor and is clipped and wrapped to
                            ' the stored bounds by DrawString.
                            g.DrawString(StrText, myFont, Brushes.Black, m_rectangle, strFmt)
                            End Using
                            ' The font is created on every paint, either parsed or as the
                            ' fallback, so it is disposed here after use.
                            myFont.Dispose()
                        End If
                    End Using
                End If
            Catch ex As Exception
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20001", "", "")
            End Try

        End Sub


        ''' <summary>
        ''' Writes the bounds without normalising; callers such as MoveHandleTo pass values already
        ''' ordered so width and height come out non-negative.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        '上、下、左、右對齊
        Public Enum LV
            ''' <summary>
            ''' Vertical text alignment codes. The member names are used by Draw only as the values
            ''' 0, 1 and 2 for top, centre and bottom.
            ''' </summary>
            center = 1
            left = 0
            right = 2
        End Enum
        ''' <summary>
        ''' Horizontal text alignment codes. The values 0, 1 and 2 stand for left, centre and right
        ''' in Draw.
        ''' </summary>
        Public Enum LH
            center = 1
            top = 0
            bottom = 2
        End Enum
#Region "实现DrawItemBase抽象方法"

        ''' <summary>
        ''' Must equal the number of cases handled by GetHandle and GetHandleCursor, since HitTest
        ''' loops from 1 to this count.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property

        ''' <summary>
        ''' Handles are numbered row by row: 1 to 3 along the top edge (left, centre, right), 4 and
        ''' 5 on the left and right middles, 6 to 8 along the bottom. Corners sit HS pixels outside
        ''' the box. Example: X=10, Y=20, W=100, H=40 gives handle 1 at (8,18), 2 at (60,18), 5 at
        ''' (112,40) and 8 at (112,62).
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As System.Drawing.Point
            Try
                ' The 2-pixel offset pushes the handles just outside the border so they do not
                ' cover it.
                Dim HS As Integer = 2
                Dim CenterX As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim CenterY As Integer = m_rectangle.Y + m_rectangle.Height \ 2
                Dim X2 As Integer = m_rectangle.X + m_rectangle.Width
                Dim Y2 As Integer = m_rectangle.Y + m_rectangle.Height
                Dim X As Integer = m_rectangle.X
                Dim Y As Integer = m_rectangle.Y

                ' A number outside 1 to 8 matches no case and returns the rectangle's top-left
                ' corner.
                Select Case handleNumber
                    Case 1
                        X = m_rectangle.X - HS
                        Y = m_rectangle.Y - HS
                    Case 2
                        X = CenterX
                        Y = m_rectangle.Y - HS
                    Case 3
                        X = X2 + HS
                        Y = m_rectangle.Y - HS
                    Case 4
                        X = m_rectangle.X - HS
                        Y = CenterY
                    Case 5
                        X = X2 + HS
                        Y = CenterY
                    Case 6
                        X = m_rectangle.X - HS
                        Y = Y2 + HS
                    Case 7
                        X = CenterX
                        Y = Y2 + HS
                    Case 8
                        X = X2 + HS
                        Y = Y2 + HS
                End Select

                Return New Point(X, Y)
            Catch ex As Exception
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20002", "", "")
            End Try

        End Function

        ''' <summary>
        ''' Returns a handle number from 1 to 8, 0 for a point inside the body, or -1 for a miss.
        ''' Handles are tested before the body, so a handle overlapping the box wins. When an
        ''' exception occurs the function returns the Integer default, 0.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As System.Drawing.Point) As Integer
            Try
                ' Handles count only while the item is selected; an unselected item reports just
                ' body or miss.
                If Me.Selected Then
                    Dim i As Integer
                    For i = 1 To Me.HandleCount
                        If GetHandleRectangle(i).Contains(point) Then
                            Return i
                        End If
                    Next
                End If

                ' The body test uses m_rectangle as stored. A box with negative width or height
                ' contains no point and so cannot be hit on its body until normalised.
                If PointInObject(point) Then
                    Return 0
                End If

                Return -1
            Catch ex As Exception
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20003", "", "")
            End Try

        End Function

        Public Overrides Function PointInObject(ByVal point As System.Drawing.Point) As Boolean
            Return m_rectangle.Contains(point)
        End Function
        ''' <summary>
        ''' Corner handles get the diagonal sizing cursors that match their corner, the top and
        ''' bottom middles get vertical sizing and the side middles get horizontal sizing. Any other
        ''' number gives the default cursor.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As System.Windows.Forms.Cursor
            Dim desiredCursor As Cursor = Cursors.Default
            Select Case handleNumber
                Case 1
                    desiredCursor = Cursors.SizeNWSE
                Case 2
                    desiredCursor = Cursors.SizeNS
                Case 3
                    desiredCursor = Cursors.SizeNESW
                Case 4
                    desiredCursor = Cursors.SizeWE
                Case 5
                    desiredCursor = Cursors.SizeWE
                Case 6
                    desiredCursor = Cursors.SizeNESW
                Case 7
                    desiredCursor = Cursors.SizeNS
                Case 8
                    desiredCursor = Cursors.SizeNWSE
            End Select
            Return desiredCursor
        End Function

        ''' <summary>
        ''' Resizes by dragging one of the eight handles to point while keeping the box at least W
        ''' by H pixels. The opposite edges stay fixed, and every case clamps the moving edge so the
        ''' result cannot invert.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As System.Drawing.Point, ByVal handleIndex As Integer)
            Try
                ' Minimum size in pixels enforced on each dragged edge.
                Dim H As Integer = 10
                Dim W As Integer = 10
                ' Starts from the normalised bounds, so Left is always the smaller X and Top the
                ' smaller Y before clamping.
                Dim X1 As Integer = Me.Rectangle.Left
                Dim X2 As Integer = Me.Rectangle.Right
                Dim Y1 As Integer = Me.Rectangle.Top
                Dim Y2 As Integer = Me.Rectangle.Bottom
                ' When Locked is not 1 no case runs, and SetRectangle below just writes the
                ' normalised bounds back.
                If Me.Locked = 1 Then
                    Select Case handleIndex
                        ' Top-left corner: X1 is clamped to at most X2-W and Y1 to at most Y2-H,
                        ' each independently. Example: X1=10, X2=110, Y2=60 and a drag to (105,55)
                        ' gives X1=100 and Y1=50, a 10 by 10 box.
                        Case 1
                            If point.X > X2 - W Then
                                X1 = X2 - W
                                Y1 = point.Y
                                If point.Y > Y2 - H Then
                                    Y1 = Y2 - H
                                End If
                            Else
                                If point.Y > Y2 - H Then
                                    Y1 = Y2 - H
                                    X1 = point.X
                                    If point.X > X2 - W Then
                                        X1 = X2 - W
                                    End If
                                Else
                                    X1 = point.X
                                    Y1 = point.Y
                                End If
                            End If
                        ' Top edge only; X is unaffected.
                        Case 2
                            If point.Y < Y2 - H Then
                                Y1 = point.Y
                            Else
                                Y1 = Y2 - H
                            End If
                        ' Top-right corner: X2 is held to at least X1+W and Y1 to at most Y2-H.
                        ' The comparisons here include equality, which gives the same result at
                        ' the boundary.
                        Case 3
                            If point.X <= X1 + W Then
                                X2 = X1 + W
                                Y1 = point.Y
                                If point.Y >= Y2 - H Then
                                    Y1 = Y2 - H
                                End If
                            Else
                                If point.Y >= Y2 - H Then
                                    Y1 = Y2 - H
                                    X2 = point.X
                                    If point.X <= X1 + W Then
                                        X2 = X1 + W
                                    End If
                                Else
                                    X2 = point.X
                                    Y1 = point.Y
                                End If
                            End If
                        ' Left edge only. Example: X1=10, X2=110, a drag to X=105 gives X1=100 and
                        ' width 10.
                        Case 4
                            If point.X < X2 - W Then
                                X1 = point.X
                            Else
                                X1 = X2 - W
                            End If
                        Case 5
                            If point.X > X1 + W Then
                                X2 = point.X
                            Else
                                X2 = X1 + W
                            End If
                        ' Bottom-left corner: X1 is held to at most X2-W and Y2 to at least Y1+H.
                        Case 6
                            If point.X >= X2 - W Then
                                X1 = X2 - W
                                Y2 = point.Y
                                If point.Y <= Y1 + H Then
                                    Y2 = Y1 + H
                                End If
                            Else
                                If point.Y <= Y1 + H Then
                                    Y2 = Y1 + H
                                    X1 = point.X
                                    If point.X >= X2 - W Then
                                        X1 = X2 - W
                                    End If
                                Else
                                    X1 = point.X
                                    Y2 = point.Y
                                End If
                            End If
                        Case 7
                            If point.Y > Y1 + H Then
                                Y2 = point.Y
                            Else
                                Y2 = Y1 + H
                            End If
                        ' Bottom-right corner: X2 is held to at least X1+W and Y2 to at least
                        ' Y1+H.
                        Case 8
                            If point.X <= X1 + W Then
                                X2 = X1 + W
                                Y2 = point.Y
                                If point.Y <= Y1 + H Then
                                    Y2 = Y1 + H
                                End If
                            Else
                                If point.Y <= Y1 + H Then
                                    Y2 = Y1 + H
                                    X2 = point.X
                                    If point.X <= X1 + W Then
                                        X2 = X1 + W
                                    End If
                                Else
                                    X2 = point.X
                                    Y2 = point.Y
                                End If
                            End If
                    End Select
                End If
                ' Width and height are rebuilt from the adjusted edges, so they are never below 10
                ' for a dragged side.
                SetRectangle(X1, Y1, X2 - X1, Y2 - Y1)
            Catch ex As Exception
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20004", "", "")
            End Try

        End Sub

        ''' <summary>
        ''' Uses the stored rectangle, so rubber-band selection matches the same bounds as
        ''' PointInObject.
        ''' </summary>
        Public Overrides Function IntersectsWith(ByVal selectRect As System.Drawing.Rectangle) As Boolean
            Return selectRect.IntersectsWith(m_rectangle)
        End Function


        ''' <summary>
        ''' Moves by an offset, unlike the alignment helpers below, which set absolute positions.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X += deltaX
                m_rectangle.Y += deltaY
            End If
        End Sub

        '对齐功能
        Public Overrides Function RectObject() As Rectangle
            ' Returns the stored rectangle, which may not be normalised, for callers computing
            ' alignment targets.
            Return m_rectangle
        End Function
        ' 顶部对齐
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            ' Despite the parameter name, the value is an absolute top coordinate, not an offset.
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
            End If
        End Sub

        ' 底部对齐
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            ' Places the bottom edge at the given coordinate. Example: deltaY=200 and height 40
            ' give Y=160.
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
                m_rectangle.Y -= m_rectangle.Height
            End If
        End Sub

        ' 左对齐
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            ' Sets the absolute left coordinate.
            If Me.Locked = 1 Then
                m_rectangle.X = deltaX
            End If
        End Sub

        ' 右对齐
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            ' Places the right edge at the given coordinate. Example: deltaX=300 and width 100
            ' give X=200.
            If Me.Locked = 1 Then
                m_rectangle.X = deltaX - m_rectangle.Width
            End If
        End Sub


        '行高或笔高一致
        Public Overrides Sub heightAlign(ByVal height As Integer)
            ' Sets the height without moving the top edge.
            If Me.Locked = 1 Then
                m_rectangle.Height = height
            End If
        End Sub
        '列宽或笔宽一致
        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Width = width
            End If
        End Sub
        '宽高一致
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            ' Sets both sizes with the top-left corner kept; note the parameter order is height
            ' then width.
            If Me.Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If
        End Sub
#End Region
        ''' <summary>
        ''' Fits the hosted control inside the border: offset 2 pixels in from the top-left and 3
        ''' pixels narrower and shorter. Example: a box at (10,20) sized 100 by 40 puts the control
        ''' at (12,22) sized 97 by 37.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
            On Error Resume Next
            ' With On Error Resume Next an error in one assignment, for example a Nothing control,
            ' is skipped and the following lines still run.
            g.Width = Me.Rectangle.Width - 3
            g.Height = Me.Rectangle.Height - 3
            g.Location = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y + 2)
        End Sub


        ''' <summary>
        ''' Rewrites the stored bounds in positive form so later stored-rectangle uses such as hit
        ''' testing, text layout and handle placement agree with the painted box.
        ''' </summary>
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        ''' <summary>
        ''' Builds a rectangle from two corners in any order by swapping coordinates as needed.
        ''' Example: (50,40) and (10,20) give X=10, Y=20, width 40, height 20.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Try
                ' Swapping keeps the width and height computed below non-negative.
                If x2 < x1 Then
                    Dim tmp As Integer = x2
                    x2 = x1
                    x1 = tmp
                End If
                If y2 < y1 Then
                    Dim tmp As Integer = y2
                    y2 = y1
                    y1 = tmp
                End If
                Return New Rectangle(x1, y1, x2 - x1, y2 - y1)
            Catch ex As Exception
                ' On an exception the error is logged and reported with code 20005, and the
                ' function returns an empty Rectangle.
                Call WriteErrorLogs(ex.ToString)
                Call MsgShow(ex, "20005", "", "")
            End Try

        End Function

        ''' <summary>
        ''' Point overload that forwards the two corners unchanged.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle

            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)

        End Function

        ''' <summary>
        ''' Turns a possibly negative rectangle into corners first. Example: X=50 and width -40 give
        ''' corners 50 and 10, producing X=10 and width 40.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle

            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)

        End Function

#Region "ISerializable members"

        ''' <summary>
        ''' Writes four values: the stored rectangle, the pen width and the line and fill colours.
        ''' Text, font, alignment and format settings are not written here.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("Rectangle", m_rectangle)
            info.AddValue("PenWidth", LineWidth)
            info.AddValue("LineColor", LineColor)
            info.AddValue("FillColor", FillColor)
        End Sub

        ''' <summary>
        ''' Reads back the values written by GetObjectData under the same names, so renaming a key
        ''' on one side requires the same change on the other. Every field not read here keeps its
        ''' declared initial value.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New()
            ' The rectangle is restored as stored, without normalising, and _x, _y, _width and
            ' _height remain 0 until Draw or ControlProperty recomputes them.
            m_rectangle = CType(info.GetValue("Rectangle", GetType(Rectangle)), Rectangle)
            LineWidth = CType(info.GetInt32("PenWidth"), Integer)
            LineColor = CType(info.GetValue("LineColor", GetType(Color)), Color)
            FillColor = CType(info.GetValue("FillColor", GetType(Color)), Color)
        End Sub
#End Region
    End Class
#End Region

#End Region

End Namespace
