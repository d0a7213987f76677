' Defines a designer item that paints a row of labelled cells on a canvas and keeps its layout in
' step with a hosted AcctSplit control. The bounds live in m_rectangle. While the item is
' selected, Draw copies them into the _x/_y/_width/_height values shown in the property grid.
' ControlProperty converts those values back into m_rectangle, then pushes fonts, colours and
' flags onto the control. Cell labels come either from the characters of DefinedLable (Types 1) or
' from a MaxDigit..MinDigit slice of AcctStr. Handles, hit testing, moving and resizing all act on
' m_rectangle, and most of them change it only when Locked equals 1.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports CommonClass


Namespace NControls.DrawItem
<Serializable()> _
Partial Public Class DrawsEdit
    Inherits DrawItemBase
    Implements System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' Bounds of the item in canvas pixels. The Rectangle property, handles, hit testing, alignment
    ''' and movement all read or write this one field.
    ''' </summary>
    Private m_rectangle As Rectangle

    <ComponentModel.Browsable(False)> _
    <ComponentModel.DisplayName("位置")> _
    Public Property Rectangle() As Rectangle
        Get
            ' Returns a copy with non-negative width and height, so callers such as Draw and
            ' MoveHandleTo see Left ≤ Right even when m_rectangle was stored raw by a constructor
            ' or SetRectangle.
            Return GetNormalizedRectangle(m_rectangle)
        End Get
        Set(ByVal Value As Rectangle)
            ' The incoming value is written to the System.Diagnostics trace listeners before it is
            ' stored.
            System.Diagnostics.Trace.Write(Value)
            m_rectangle = GetNormalizedRectangle(Value)
        End Set
    End Property
    Dim _Name As String = "" '+++控件名称
    ''' <summary>
    ''' ControlProperty overwrites this from ControlName each time it runs, so a value set here
    ''' lasts only until then.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    ''' <summary>
    ''' _x, _y, _width and _height hold the grid-facing position and size. ControlProperty turns
    ''' them into m_rectangle through CM_Pixel with 96, and Draw overwrites them from m_rectangle
    ''' through Pixel_CM with 96 while the item is selected.
    ''' </summary>
    Private _x As Double
    <ComponentModel.Category("位置")> _
    <ComponentModel.DisplayName("左边距")> _
    <ComponentModel.Browsable(True)> _
    Property FLeft() As Double
        Get
            Return _x
        End Get
        Set(ByVal value As Double)
            _x = value
        End Set
    End Property

    Private _y As Double
    <ComponentModel.Category("位置")> _
    <ComponentModel.DisplayName("上边距")> _
    <ComponentModel.Browsable(True)> _
    Property FTop() As Double
        Get
            Return _y
        End Get
        Set(ByVal value As Double)
            _y = value
        End Set
    End Property

    Private _width As Double
    <ComponentModel.Category("位置")> _
    <ComponentModel.DisplayName("宽度")> _
    <ComponentModel.Browsable(True)> _
    Property FWidth() As Double
        Get
            Return _width
        End Get
        Set(ByVal value As Double)
            _width = value
        End Set
    End Property

    Private _height As Double
    <ComponentModel.Category("位置")> _
    <ComponentModel.DisplayName("高度")> _
    <ComponentModel.Browsable(True)> _
    Property FHeight() As Double
        Get
            Return _height
        End Get
        Set(ByVal value As Double)
            _height = value
        End Set
    End Property

    ''' <summary>
    ''' Font text in the form name,size, where the size ends in a two-character unit, optionally
    ''' followed by a third style part. ControlProperty and Draw both split it on commas, and
    ''' ControlProperty resets it to this initial text when it cannot build a font from it.
    ''' </summary>
    Dim _Fonts As String = "宋体,9pt" '+++字体设置
    <ComponentModel.DisplayName("字体")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Editor(GetType(PropertyGridFontItem), GetType(System.Drawing.Design.UITypeEditor))>
    <ComponentModel.Category("显示")> _
    Public Property FFont() As String
        Get
            Return _Fonts
        End Get
        Set(ByVal Value As String)
            _Fonts = Value
        End Set
    End Property
    ''' <summary>
    ''' Same name,size layout as _Fonts, but it is only parsed when ControlProperty hands fonts to
    ''' the hosted control, without the trial build that _Fonts gets. A failure there reaches the
    ''' outer handler with code 26006.
    ''' </summary>
    Dim _PrefixFont As String = "Wingdings 2,9pt" '+++封口字符字体
    <ComponentModel.DisplayName("封口字体")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Editor(GetType(PropertyGridFontItem), GetType(System.Drawing.Design.UITypeEditor))>
    <ComponentModel.Category("格式")> _
    Public Property PrefixFont() As String
        Get
            Return _PrefixFont
        End Get
        Set(ByVal Value As String)
            _PrefixFont = Value
        End Set
    End Property
    ''' <summary>
    ''' Draws the label text in Draw and is copied to the hosted control unchanged.
    ''' </summary>
    Dim _ForeColors As Color = Color.Black '+++前景颜色
    <ComponentModel.DisplayName("标签文字")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Category("颜色")> _
    Public Property ForeColors() As Color
        Get
            Return _ForeColors
        End Get
        Set(ByVal Value As Color)
            _ForeColors = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills the label part of every cell in Draw.
    ''' </summary>
    Dim _BackColors As Color = Color.Silver '+++背景颜色
    <ComponentModel.Browsable(True)> _
    <ComponentModel.DisplayName("标签背景")> _
    <ComponentModel.Category("颜色")> _
    Public Property BackColors() As Color
        Get
            Return _BackColors
        End Get
        Set(ByVal Value As Color)
            _BackColors = Value
        End Set
    End Property
    Dim _MForeColors As Color = Color.Black '+++前景颜色
    <ComponentModel.DisplayName("金额文字")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Category("颜色")> _
    Public Property MForeColors() As Color
        Get
            Return _MForeColors
        End Get
        Set(ByVal Value As Color)
            _MForeColors = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills the other part of each cell, the one on the left that Draw leaves without text.
    ''' </summary>
    Dim _MBackColors As Color = Color.White '+++背景颜色
    <ComponentModel.DisplayName("金额背景")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Category("颜色")> _
    Public Property MBackColors() As Color
        Get
            Return _MBackColors
        End Get
        Set(ByVal Value As Color)
            _MBackColors = Value
        End Set
    End Property
    ''' <summary>
    ''' _MaxDigit and _MinDigit are zero-based indices into the 14 comma-separated labels of
    ''' AcctStr. With the initial values 7 and 11, Draw shows the labels at indices 7 through 11,
    ''' five cells in all.
    ''' </summary>
    Dim _MaxDigit As Integer = 7 '+++开始最大位数
    <ComponentModel.DisplayName("最高位")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridMoneyItem))>
    <ComponentModel.Category("显示")> _
    Public Property MaxDigit() As Integer
        Get
            Return _MaxDigit
        End Get
        Set(ByVal Value As Integer)
            _MaxDigit = Value
        End Set
    End Property
    ''' <summary>
    ''' ControlProperty lowers MaxDigit to MinDigit when it is larger, so after that call the range
    ''' holds at least one index.
    ''' </summary>
    Dim _MinDigit As Integer = 11 '+++最小位数
    <ComponentModel.DisplayName("最低位")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridMoneyItem))>
    <ComponentModel.Category("显示")> _
    Public Property MinDigit() As Integer
        Get
            Return _MinDigit
        End Get
        Set(ByVal Value As Integer)
            _MinDigit = Value
        End Set
    End Property
    ''' <summary>
    ''' Moves the split inside every cell. Its CM_Pixel value is added to the width of the left part
    ''' and taken away from the right part, so 0 splits each cell at its middle.
    ''' </summary>
    Dim _EditWidth As Double = 0.0 '+++单元宽度
    <ComponentModel.DisplayName("金额宽度")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Category("格式")> _
    Public Property EditWidth() As Double
        Get
            Return _EditWidth
        End Get
        Set(ByVal Value As Double)
            _EditWidth = Value
        End Set
    End Property
    Dim _StrPrefix As String = "" '+++封口字符
    <ComponentModel.DisplayName("封口字符")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.Category("格式")> _
    Public Property StrPrefix() As String
        Get
            Return _StrPrefix
        End Get
        Set(ByVal Value As String)
            _StrPrefix = Value
        End Set
    End Property


    ''' <summary>
    ''' Draw only tests for the value 1. That value takes the cell count from CellCount and the
    ''' labels from DefinedLable, and every other value takes both from the MaxDigit..MinDigit
    ''' range.
    ''' </summary>
    Dim _Types As Integer '+++格式  '1为横向#或纵向#的样式
    ' '2为[#]样式
    '3为(#)样式
    '4为{#}样式
    '5为</>样式
    '6为<=>样式
    <ComponentModel.DisplayName("类型")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridEditTypeItem))> _
    <ComponentModel.Category("格式")> _
    Public Overrides Property Types() As Integer
        Get
            Return _Types
        End Get
        Set(ByVal Value As Integer)
            _Types = Value
        End Set
    End Property

    ''' <summary>
    ''' With Types 1, each character becomes the label of one cell, from left to right. Cells beyond
    ''' its length get an empty label.
    ''' </summary>
    Dim _DefinedLable As String = ""
    <ComponentModel.Browsable(True)>
    <ComponentModel.DisplayName("自定义标签")> _
    <ComponentModel.Category("格式")> _
    Public Property DefinedLable() As String
        Get
            Return _DefinedLable
        End Get
        Set(ByVal Value As String)
            _DefinedLable = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed to the grid as an Integer through AllPrefix and passed unchanged to the hosted
    ''' control in ControlProperty.
    ''' </summary>
    Dim _AllPrefix As Boolean = True '+++全部封口
    ''' <summary>
    ''' Draw splits this on commas; index 0 is the leftmost label and index 13 the last, and
    ''' MaxDigit and MinDigit select a slice of it.
    ''' </summary>
    Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"

    ''' <summary>
    ''' Read by Draw only when Types is 1. It then sets both the number of cells and the width of
    ''' each one, Rectangle.Width divided by CellCount.
    ''' </summary>
    Dim _CellCount As Integer = 11 '单元个数
    <ComponentModel.Browsable(True)>
    <ComponentModel.DisplayName("单元个数")>
    <ComponentModel.Category("格式")> _
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridCellCountItem))> _
    Public Property CellCount() As Integer
        Get
            Return _CellCount
        End Get
        Set(ByVal Value As Integer)
            _CellCount = Value
        End Set
    End Property

    ''' <summary>
    ''' While True, Draw paints nothing at all for this item, neither the selection marks nor the
    ''' cells.
    ''' </summary>
    Public InEdit As Boolean = False '+++判断是在编辑模式下
    ''' <summary>
    ''' Stores the given bounds as they are, without normalizing. A negative width stays in
    ''' m_rectangle until Normalize or the Rectangle setter runs.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        MyBase.New()

        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = w
        m_rectangle.Height = h
    End Sub

    ''' <summary>
    ''' Kept only as text here; ControlProperty copies it to the hosted control.
    ''' </summary>
    Dim _FExpression As String = ""
    <ComponentModel.Editor(GetType(PropertyGridExpressionItem), GetType(System.Drawing.Design.UITypeEditor))>
    <ComponentModel.DisplayName("表达式")>
    <ComponentModel.Category("杂项")> _
    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal Value As String)
            _FExpression = Value
        End Set
    End Property
#Region "属性框属性"
    <ComponentModel.DisplayName("全封口模式")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridBoolItem))> _
    <ComponentModel.Category("杂项")> _
    Public Property AllPrefix() As Integer
        Get
            ' The grid works with integers: 0 stands for True and 1 for False. The setter treats 0
            ' as True and any other number, such as 2, as False.
            AllPrefix = IIf(_AllPrefix = True, 0, 1)
        End Get
        Set(ByVal Value As Integer)
            _AllPrefix = IIf(Value = 0, True, False)
        End Set
    End Property

    Dim _IsPrintBorderStyle As Boolean = False '打印模式
    <ComponentModel.DisplayName("打印边框")> _
    <ComponentModel.Browsable(True)>
    <ComponentModel.TypeConverterAttribute(GetType(PropertyGridBoolItem))> _
    <ComponentModel.Category("杂项")> _
    Public Property IsPrintBorderStyle() As Integer
        Get
            ' Uses the same 0-is-True mapping as AllPrefix. ControlProperty does not pass this
            ' value to the hosted control.
            IsPrintBorderStyle = IIf(_IsPrintBorderStyle = True, 0, 1)
        End Get
        Set(ByVal Value As Integer)
            _IsPrintBorderStyle = IIf(Value = 0, True, False)
        End Set
    End Property

    Dim _FTab As Integer
    <ComponentModel.Browsable(True)>
    <ComponentModel.DisplayName("TAB顺序")>
    <ComponentModel.Category("杂项")> _
    Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal value As Integer)
            _FTab = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Applies the grid values first to the item and then to the hosted control g. Bounds, name,
    ''' digit range and font check run even when g is Nothing. Only after that is g cast, and fonts,
    ''' colours, expression and flags copied to it. Any exception is logged and shown with code
    ''' 26006.
    ''' </summary>
    Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
        ' Bounds are rebuilt from the grid values, so edits to FLeft, FTop, FWidth or FHeight take
        ' effect here.
        Try
            '设置位置和大小
            m_rectangle.X = CM_Pixel(_x, 96)
            m_rectangle.Y = CM_Pixel(_y, 96)
            m_rectangle.Width = CM_Pixel(_width, 96)
            m_rectangle.Height = CM_Pixel(_height, 96)
            '取得控件的名称
            FName = Me.ControlName
            ' The clamp keeps MinDigit - MaxDigit + 1 at one or more. For example, MaxDigit 12
            ' with MinDigit 11 becomes 11, giving a single cell in Draw.
            If Me.MaxDigit > Me.MinDigit Then
                Me.MaxDigit = Me.MinDigit
            End If
            Dim strStr, names() As String


            Try
                ' Trial build of the font from the stored text, disposed at once. When the size
                ' part is missing or does not convert to a number, the Catch logs the error and
                ' restores the initial font text, so the parse below on the same text then works.
                strStr = Me._Fonts
                names = strStr.Split(",")
                Dim fontResult As New System.Drawing.Font(names(0), Mid(names(1), 1, Len(names(1)) - 2))
                fontResult.Dispose()
            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                _Fonts = "宋体,9pt"
            End Try
            ' With no control, only the bounds, name, digit range and font text are updated.
            If g Is Nothing Then Exit Sub
            ' CType throws if g is not an AcctSplit, and the outer Catch then logs it and reports
            ' code 26006.
            Dim f As AcctSplit = CType(g, AcctSplit)

            strStr = Me._Fonts
            names = strStr.Split(",")
            Dim pstr, pname() As String
            ' The prefix font is parsed the same way: its part before the first comma is the face,
            ' and its second part minus two characters is the size.
            pstr = Me._PrefixFont
            pname = pstr.Split(",")
            With f
                .Fonts = New Font(names(0), (Mid(names(1), 1, Len(names(1)) - 2)))
                .PrefixFont = New Font(pname(0), (Mid(pname(1), 1, Len(pname(1)) - 2)))
                .ForeColors = Me._ForeColors
                .BackColors = Me._BackColors
                .MForeColors = Me._MForeColors
                .MBackColors = Me._MBackColors
                .AllPrefix = Me._AllPrefix
                .FExpression = Me._FExpression
                .IsLock = bNes(Me.Locked)
                .IsPrint = bNes(Me.IsPrint)
            End With
            ' Refresh makes the control repaint with the values just copied.
            f.Refresh()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26006", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Fixed type name returned for every instance, whatever FName holds.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Split"
        End Get
    End Property
    Public Overrides ReadOnly Property IconImage() As Image
        Get
            Return GetIconImage("rectangle.png")
        End Get
    End Property
    ''' <summary>
    ''' Paints the item unless InEdit is set. A selected transparent item first gets guides, a
    ''' coordinate caption and dotted frames. Every item then gets a row of cells, each split into a
    ''' label part and a filled part. Errors are logged and reported with code 26001.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics)
        Try
            If Not InEdit Then
                Dim fontstyle As FontStyle
                ' Selection marks appear only when the item is selected and its fill colour is
                ' Transparent.
                If Selected = True AndAlso Me.FillColor = Color.Transparent Then
                    Using sb As New SolidBrush(Color.FromArgb(60, Color.White))

                        Using selpen As New Pen(Color.Black)
                            selpen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
                            selpen.DashPattern = New Single() {3, 3}
                            ' Two dashed guide lines run from the left and top edges of the canvas
                            ' to the item's top-left corner.
                            g.DrawLine(selpen, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                            g.DrawLine(selpen, Rectangle.X, 0, Rectangle.X, Rectangle.Y)
                            Dim font As New Font("Verdana", 7)
                            Dim SHeight As Integer = font.Height
                            Dim pointF As Point
                            ' The caption normally sits 2 pixels above the item. When the item is
                            ' closer to the top than one line of the 7-point Verdana text, the
                            ' caption goes 2 pixels below its bottom edge instead.
                            If Rectangle.Y < SHeight Then
                                pointF = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                            Else
                                pointF = New Point(Rectangle.X + 2, Rectangle.Y - SHeight - 2)
                            End If
                            g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Pixel_CM(Rectangle.X, 96), Pixel_CM(Rectangle.Y, 96), Pixel_CM(Rectangle.Width, 96), Pixel_CM(Rectangle.Height, 96)), font, Brushes.Blue, pointF)
                            font.Dispose()
                            ' While selected, the grid values are refreshed from the pixel bounds
                            ' on every paint, so dragging or resizing shows up in FLeft, FTop,
                            ' FWidth and FHeight.
                            Me._x = Pixel_CM(Rectangle.X, 96)
                            Me._y = Pixel_CM(Rectangle.Y, 96)
                            Me._width = Pixel_CM(Rectangle.Width, 96)
                            Me._height = Pixel_CM(Rectangle.Height, 96)
                            'draw selected
                            Dim pn As New Pen(Color.Black, 1)
                            pn.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                            ' The outer dotted frame lies 3 pixels outside the bounds on every
                            ' side, which is why 6 is added to width and height. The inner frame
                            ' lies on the bounds.
                            g.DrawRectangle(pn, Rectangle.X - 3, Rectangle.Y - 3, Rectangle.Width + 6, Rectangle.Height + 6)
                            g.DrawRectangle(pn, Rectangle.X, Rectangle.Y, Rectangle.Width, Rectangle.Height)
                            selpen.Dispose()
                            pn.Dispose()
                        End Using
                        sb.Dispose()
                    End Using
                End If
                Dim nCount, n As Integer

                ' Example: Types 2 with MaxDigit 7 and MinDigit 11 gives 11 - 7 + 1 = 5 cells,
                ' while Types 1 with CellCount 11 gives 11 cells.
                If Types = 1 Then
                    nCount = Me.CellCount
                Else
                    nCount = Me.MinDigit - Me.MaxDigit + 1
                End If
                ' Starts from a fallback font so font2 is always valid, even if parsing the stored
                ' text fails below.
                Dim font2 As Font = New Font("宋体", 9)
                '创建字体
                Dim strStr, names() As String
                Try
                    strStr = Me._Fonts
                    names = strStr.Split(",")
                    ' The size is the second part with its last two characters removed, so "9pt"
                    ' gives 9. The style part is optional: a two-part string such as the default
                    ' "宋体,9pt" is drawn with the Regular style.
                    Dim sz As Single = Mid(names(1), 1, Len(names(1)) - 2)
                    ' The third comma part chooses the style. Any text other than the five listed
                    ' leaves fontstyle at its zero value, Regular.
                    Select Case If(names.Length > 2, names(2), "")
                        Case "Style=Bold"
                            fontstyle = fontstyle.Bold
                        Case "Style=Italic"
                            fontstyle = fontstyle.Italic
                        Case "Style=Regular"
                            fontstyle = fontstyle.Regular
                        Case "Style=Strikeout"
                            fontstyle = fontstyle.Strikeout
                        Case "Style=Underline"
                            fontstyle = fontstyle.Underline
                    End Select
                    font2.Dispose()
                    font2 = New Font(names(0), sz, fontstyle)
                Catch ex As Exception
                    ' A bad font string falls back to the same face at 9 points. Unlike
                    ' ControlProperty, this path leaves _Fonts unchanged.
                    WriteErrorLogs(ex.ToString())
                    font2.Dispose()
                    font2 = New Font("宋体", 9)
                End Try

                Dim m_size As SizeF '文字的大小
                Dim m_format As StringFormat '文字的格式
                m_size = g.MeasureString("", font2)
                m_format = New StringFormat
                ' Labels are centred both ways inside their part of the cell.
                m_format.LineAlignment = StringAlignment.Center
                m_format.Alignment = StringAlignment.Center '水平方向
                '计算一个单元的长,宽
                Dim szHeight, szWidth As Integer
                ' Cells take the full height minus one pixel and an equal share of the width. The
                ' Double quotient is rounded to an Integer, so a width of 103 over 5 cells gives
                ' 20.6, stored as 21.
                szHeight = Rectangle.Height - 1
                szWidth = Rectangle.Width / nCount
                Dim Fnum As Integer = nCount, i As Integer = 0 '获取单元数,并初始化计数器
                Dim aList As String() = Nothing
                Dim bList As String() = New String(Fnum - 1) {}
                Dim ListIndex As Integer = 0
                If Not DefinedLable = "" Then
                    aList = New String(bList.Length) {}
                    bList.CopyTo(aList, 0)
                    aList(aList.Length - 1) = DefinedLable
                End If
                While i < Fnum
                    '计算每一格左上角的位置
                    Dim Pt As Point
                    ' Cell i starts i cell widths to the right of the item's left edge. With X 40
                    ' and szWidth 21, cell 2 starts at 82.
                    Pt = New Point(i * szWidth + Rectangle.X, Rectangle.Y)
                    Dim selectedRect As New Rectangle(Pt.X, Pt.Y, szWidth, szHeight)
                    If (selectedRect.IntersectsWith(Rectangle)) Then
                        Dim disList As New ArrayList
                        ' The label list is rebuilt for each cell and then read at index i. For
                        ' Types 1 it holds the characters of DefinedLable, followed by empty
                        ' strings until it is Fnum long.
                        If Types = 1 Then
                            '对于带有标签显示的格式
                            Dim strList As String() = New String(DefinedLable.Length) {}
                            For idx = 0 To DefinedLable.Length - 1
                                disList.Add(DefinedLable.Chars(idx))
                            Next
                            Dim SStr As String = ""
                            If Fnum > DefinedLable.Length Then
                                For idx = 0 To Fnum - disList.Count - 1
                                    disList.Add(SStr)
                                Next
                            End If
                        Else
                            '普通框
                            Dim strList As String() = AcctStr.Split(",")
                            ' When the range is reversed, which happens before ControlProperty has
                            ' clamped it, Draw returns here and no cells are painted.
                            If MaxDigit > MinDigit Then Exit Sub
                            ' Adds labels MaxDigit through MinDigit in order, so disList(i) is the
                            ' label of the i-th cell from the left. With the range 7..11 that
                            ' gives five labels.
                            For iSplit = MaxDigit To MinDigit
                                disList.Add(strList(iSplit))
                            Next
                        End If


                        Dim strForm = String.Format(CStr(disList.Item(i)))
                        ' Right part of the cell: it starts at half the cell width plus the
                        ' EditWidth offset and takes the rest. With szWidth 21 and EditWidth 0,
                        ' Convert.ToInt16(10.5) rounds to even, giving 10, so the part starts 10
                        ' pixels in and is 10 wide.
                        Dim m_rect As New Rectangle(selectedRect.X + Convert.ToInt16((selectedRect.Width / 2) + CM_Pixel(EditWidth, 96)), selectedRect.Y, Convert.ToInt16((selectedRect.Width / 2) - CM_Pixel(EditWidth, 96)), selectedRect.Height)
                        Using backBrush As New SolidBrush(Me.BackColors)
                            g.FillRectangle(backBrush, m_rect)
                        End Using
                        Using foreBrush As New SolidBrush(Me.ForeColors)
                            g.DrawString(strForm, font2, foreBrush, m_rect, m_format)
                        End Using
                        ' Left part: it starts at the cell's left edge and uses the matching
                        ' width. It is only filled with MBackColors, and no text is drawn into it.
                        Dim m_rect2 As New Rectangle(selectedRect.X, selectedRect.Y, Convert.ToInt16((selectedRect.Width / 2) + CM_Pixel(EditWidth, 96)), selectedRect.Height)
                        Using mBackBrush As New SolidBrush(MBackColors)
                            g.FillRectangle(mBackBrush, m_rect2)
                        End Using
                    End If
                    ' Interlocked.Increment adds one to i. The Math.Max result is discarded, so
                    ' this line is simply the loop's step.
                    Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                End While
                font2.Dispose()
                m_format.Dispose()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26001", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Stores the edges as given, without normalizing. MoveHandleTo calls it with edges its clamps
    ''' keep in order.
    ''' </summary>
    Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = width
        m_rectangle.Height = height
    End Sub
    ''' <summary>
    ''' Eight handles: the four corners and the four edge midpoints. HitTest tries them in the order
    ''' 1 to 8.
    ''' </summary>
    Public Overrides ReadOnly Property HandleCount() As Integer
        Get
            Return 8
        End Get
    End Property
    ''' <summary>
    ''' Corner handles sit 2 pixels outside the raw bounds, and midpoint handles use integer halves;
    ''' for example, X 10 and Width 31 give a middle x of 10 + 15 = 25. A number outside 1 to 8
    ''' returns the top-left corner unchanged.
    ''' </summary>
    Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
        Try
            Dim size As Integer = 2
            Dim HalfWidth, HalfHeight As Integer
            HalfWidth = m_rectangle.X + m_rectangle.Width \ 2
            HalfHeight = m_rectangle.Y + m_rectangle.Height \ 2
            Dim width As Integer = m_rectangle.X + m_rectangle.Width
            Dim height As Integer = m_rectangle.Y + m_rectangle.Height
            Dim x, y As Integer
            x = m_rectangle.X
            y = m_rectangle.Y

            Select Case handleNumber
                Case 1
                    ' The Upper Left Handle
                    x = m_rectangle.X - size
                    y = m_rectangle.Y - size
                Case 2
                    ' The upper middle handle
                    x = HalfWidth
                    y = m_rectangle.Y - size
                Case 3
                    ' The Upper Right Handle
                    x = width + size
                    y = m_rectangle.Y - size
                Case 4
                    ' The Middle Left Handle
                    x = m_rectangle.X - size
                    y = HalfHeight
                Case 5
                    ' The Middle Right Handle
                    x = width + size
                    y = HalfHeight
                Case 6
                    ' The Lower Left Handle
                    x = m_rectangle.X - size
                    y = height + size
                Case 7
                    ' The Lower Middle Handle
                    x = HalfWidth
                    y = height + size
                Case 8
                    ' The Lower Right Handle
                    x = width + size
                    y = height + size
            End Select

            Return New Point(x, y)
        Catch ex As Exception
            ' After logging and reporting code 26002, the function ends without a Return and
            ' yields an empty Point.
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26002", "", "")
        End Try
    End Function
    ''' <summary>
    ''' Returns the handle number 1 to 8 when the item is selected and the point lies in that
    ''' handle's rectangle. Handles are tested before the body, so a handle overlapping the body
    ''' wins. Returns 0 for a point inside the bounds and -1 for any other point.
    ''' </summary>
    Public Overrides Function HitTest(ByVal point As Point) As Integer
        Try
            If Selected Then
                Dim i As Integer
                For i = 1 To HandleCount
                    If GetHandleRectangle(i).Contains(point) Then
                        Return i
                    End If
                Next i
            End If

            If PointInObject(point) Then
                Return 0
            End If

            Return -1
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26003", "", "")
        End Try
    End Function
    Public Overrides Function PointInObject(ByVal point As Point) As Boolean
        ' Tests against the raw field, so a rectangle that still has a negative size contains no
        ' point at all.
        Return m_rectangle.Contains(point)
    End Function
    ''' <summary>
    ''' Handles 1 and 8 get the NW-SE arrow, 3 and 6 the NE-SW arrow, 2 and 7 the vertical arrow,
    ''' and 4 and 5 the horizontal arrow. Any other number gets the default cursor.
    ''' </summary>
    Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
        Dim cursorNew As Cursor = Cursors.Default
        Select Case handleNumber
            Case 1
                cursorNew = Cursors.SizeNWSE
            Case 2
                cursorNew = Cursors.SizeNS
            Case 3
                cursorNew = Cursors.SizeNESW
            Case 4
                cursorNew = Cursors.SizeWE
            Case 5
                cursorNew = Cursors.SizeWE
            Case 6
                cursorNew = Cursors.SizeNESW
            Case 7
                cursorNew = Cursors.SizeNS
            Case 8
                cursorNew = Cursors.SizeNWSE
        End Select

        Return cursorNew
    End Function

    Public Overrides Function RectObject() As Rectangle
        Return m_rectangle
    End Function
    ''' <summary>
    ''' This and the alignment methods below change the bounds only when Locked equals 1, and do
    ''' nothing for any other value. TopLoc places the top edge at deltaY.
    ''' </summary>
    Public Overrides Sub TopLoc(ByVal deltaY As Integer)
        If Me.Locked = 1 Then m_rectangle.Y = deltaY
    End Sub
    ''' <summary>
    ''' Aligns the bottom edge to deltaY; the first assignment is overwritten by the second. With
    ''' deltaY 200 and Height 30, Y ends at 170.
    ''' </summary>
    Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Y = deltaY
            m_rectangle.Y = deltaY - m_rectangle.Height
        End If
    End Sub
    Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
        If Me.Locked = 1 Then m_rectangle.X = deltaX
    End Sub
    ''' <summary>
    ''' Aligns the right edge to deltaX: with deltaX 300 and Width 80, X becomes 220.
    ''' </summary>
    Public Overrides Sub RightLoc(ByVal deltaX As Integer)
        If Me.Locked = 1 Then m_rectangle.X = deltaX - m_rectangle.Width
    End Sub
    Public Overrides Sub heightAlign(ByVal height As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Height = height
        End If
    End Sub
    Public Overrides Sub widthAlign(ByVal width As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Width = width
        End If
    End Sub

    ''' <summary>
    ''' Changes the size only; X and Y stay where they are.
    ''' </summary>
    Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Width = width
            m_rectangle.Height = height
        End If
    End Sub

    ''' <summary>
    ''' Fits the hosted control inside the bounds, 2 pixels in from the top and left and 3 pixels
    ''' smaller in each direction. On Error Resume Next skips any failing statement, so when g is
    ''' Nothing every line is skipped.
    ''' </summary>
    Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
        On Error Resume Next
        g.Width = Me.Rectangle.Width - 3
        g.Height = Me.Rectangle.Height - 3
        g.Location = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y + 2)
    End Sub

    ''' <summary>
    ''' Resizes by dragging handle handleIndex to point. Each moving edge is clamped to stay at
    ''' least minus_x or minus_y, which is 10 pixels, from the opposite edge, so the dragged
    ''' dimension never falls below 10.
    ''' </summary>
    Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
        Try
            Dim minus_x As Integer = 10
            Dim minus_y As Integer = 10
            ' Edges come from the normalized Rectangle. When Locked is not 1, the SetRectangle
            ' call at the end therefore only normalizes m_rectangle.
            Dim left As Integer = Rectangle.Left
            Dim right As Integer = Rectangle.Right
            Dim top As Integer = Rectangle.Top
            Dim bottom As Integer = Rectangle.Bottom

            If Locked = 1 Then
                Select Case handleIndex
                    Case 1
                        ' Upper left.
                        If (point.X > right - minus_x) Then
                            left = right - minus_x
                            top = point.Y
                            If (point.Y > bottom - minus_y) Then
                                top = bottom - minus_y
                            End If
                        Else
                            If (point.Y > bottom - minus_y) Then
                                top = bottom - minus_y
                                left = point.X
                                If (point.X > right - minus_x) Then
                                    left = right - minus_x
                                End If
                            Else
                                left = point.X
                                top = point.Y
                            End If
                        End If
                    Case 2
                        ' Top.
                        If (point.Y < bottom - minus_y) Then
                            top = point.Y
                        Else
                            top = bottom - minus_y
                        End If
                    Case 3
                        ' Upper right.
                        If (point.X <= left + minus_x) Then
                            right = left + minus_x
                            top = point.Y
                            If (point.Y >= bottom - minus_y) Then
                                top = bottom - minus_y
                            End If
                        Else
                            If (point.Y >= bottom - minus_y) Then
                                top = bottom - minus_y
                                right = point.X
                                If (point.X <= left + minus_x) Then
                                    right = left + minus_x
                                End If
                            Else
                                right = point.X
                                top = point.Y
                            End If
                        End If
                    Case 4
                        ' Left.
                        If (point.X < right - minus_x) Then
                            left = point.X
                        Else
                            left = right - minus_x
                        End If
                    Case 5
                        ' Right.
                        If (point.X > left + minus_x) Then
                            right = point.X
                        Else
                            right = left + minus_x
                        End If
                    Case 6
                        ' Lower left.
                        If (point.X >= right - minus_x) Then
                            left = right - minus_x
                            bottom = point.Y
                            If (point.Y <= top + minus_y) Then
                                bottom = top + minus_y
                            End If
                        Else
                            If (point.Y <= top + minus_y) Then
                                bottom = top + minus_y
                                left = point.X
                                If (point.X >= right - minus_x) Then
                                    left = right - minus_x
                                End If
                            Else
                                left = point.X
                                bottom = point.Y
                            End If
                        End If
                    Case 7
                        ' Bottom.
                        If (point.Y > top + minus_y) Then
                            bottom = point.Y
                        Else
                            bottom = top + minus_y
                        End If
                    Case 8
                        ' Lower right.
                        If (point.X <= left + minus_x) Then
                            right = left + minus_x
                            bottom = point.Y
                            If (point.Y <= top + minus_y) Then
                                bottom = top + minus_y
                            End If
                        Else
                            If (point.Y <= top + minus_y) Then
                                bottom = top + minus_y
                                right = point.X
                                If (point.X <= left + minus_x) Then
                                    right = left + minus_x
                                End If
                            Else
                                right = point.X
                                bottom = point.Y
                            End If
                        End If
                End Select
            End If

            ' Width and height are differences of edges that the clamps above kept in order. Any
            ' dimension a handle moved is therefore at least 10.
            SetRectangle(left, top, right - left, bottom - top)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26004", "", "")
        End Try
    End Sub
    Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
        ' Tests the raw bounds against a selection rectangle, for example one dragged out on the
        ' canvas.
        Return selectRect.IntersectsWith(m_rectangle)
    End Function
    Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
        ' Shifts the item by the deltas without changing its size; when Locked is not 1, nothing
        ' moves.
        If Me.Locked = 1 Then
            m_rectangle.X += deltaX
            m_rectangle.Y += deltaY
        End If
    End Sub
    Public Overrides Sub Normalize()
        m_rectangle = GetNormalizedRectangle(m_rectangle)
    End Sub
    ''' <summary>
    ''' Swaps coordinates so that x1 ≤ x2 and y1 ≤ y2. For example, (50, 10) to (20, 40) becomes X
    ''' 20, Y 10, width 30, height 30.
    ''' </summary>
    Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
        Try
            If (x2 < x1) Then
                Dim tmp As Integer = x2
                x2 = x1
                x1 = tmp
            End If
            If (y2 < y1) Then
                Dim tmp As Integer = y2
                y2 = y1
                y1 = tmp
            End If
            Return New Rectangle(x1, y1, x2 - x1, y2 - y1)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "26005", "", "")
        End Try
    End Function
    Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
        Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
    End Function
    ''' <summary>
    ''' Turns a rectangle with a negative size into the same area. X 50 with Width -30 gives corners
    ''' 50 and 20, so X 20 and Width 30.
    ''' </summary>
    Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
        Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
    End Function

    ''' <summary>
    ''' Writes only the bounds and the three line and fill values. The deserializing constructor
    ''' below reads the same four keys, so the names must stay identical in both places.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("Rectangle", Me.m_rectangle)
        info.AddValue("PenWidth", Me.LineWidth)
        info.AddValue("LineColor", Me.LineColor)
        info.AddValue("FillColor", Me.FillColor)
    End Sub
    '序列化
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Field initializers run after MyBase.New, so fonts, colours, digit range, cell count and
        ' the other settings come back with their initial values; only the four stored values are
        ' restored.
        MyBase.New()
        Me.m_rectangle = CType(info.GetValue("Rectangle", GetType(System.Drawing.Rectangle)), System.Drawing.Rectangle)
        Me.LineWidth = info.GetInt32("PenWidth")
        Me.LineColor = CType(info.GetValue("LineColor", GetType(System.Drawing.Color)), System.Drawing.Color)
        Me.FillColor = CType(info.GetValue("FillColor", GetType(System.Drawing.Color)), System.Drawing.Color)
    End Sub
End Class
End Namespace
