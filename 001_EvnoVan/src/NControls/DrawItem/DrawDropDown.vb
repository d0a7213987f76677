' Defines a drop-down field that a form designer draws, sizes and moves as a rectangle on a design
' surface, and that configures a hosted drop-down control. Draw paints the field and, when it is
' selected, writes its pixel bounds back into the Double layout values shown in the property grid.
' ControlProperty goes the other way: it rebuilds the pixel rectangle from those values, checks
' the font string and pushes the text into a myDropDown control. Resizing goes through HitTest,
' GetHandle and MoveHandleTo, while the align and Move members change the same m_rectangle field,
' and only when Locked equals 1.
Imports EvnoVan.NControls

Namespace NControls.DrawItem

''' <summary>
''' Keeps the design-time geometry in m_rectangle and the grid-editable settings in the fields of
''' the Property region, implementing the overridable members of DrawItemBase.
''' </summary>
Public Class DrawDropDown
    Inherits DrawItemBase

    ''' <summary>
    ''' Applies the layout values to this item and copies StrText into the given control; g may be
    ''' Nothing, in which case only the item's own state is refreshed.
    ''' </summary>
    Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
        Try
            ' The rectangle is recomputed from _x, _y, _width and _height through Fun.CM_Pixel
            ' with 96 as the second argument, so edits made in the grid to FLeft, FTop, FWidth or
            ' FHeight only reach the drawn bounds once this method runs.
            m_rectangle.X = Fun.CM_Pixel(_x, 96)
            m_rectangle.Y = Fun.CM_Pixel(_y, 96)
            m_rectangle.Width = Fun.CM_Pixel(_width, 96)
            m_rectangle.Height = Fun.CM_Pixel(_height, 96)
            Me.FName = Me.ControlName
            ' Auto-fit overrides auto-zoom: after this step the two flags are never both on.
            If _IsFontAutoFit = True Then
                _IsFontAutoZoom = False
            End If

            Dim fo As System.Drawing.Font
            Dim myts As String()
            ' Validation only: the font is built and disposed at once, and any failure resets
            ' _Fonts to the default string so later readers of FFont get a parseable value.
            Try
                myts = _Fonts.Split(New Char() {","c})
                ' Expects "family,sizeUU": the text before the comma is the family, and the last
                ' two characters of the second part are cut off, so "宋体,9pt" gives family "宋体" and
                ' size "9". A string without a comma makes myts(1) throw and falls into the catch
                ' below.
                fo = New System.Drawing.Font(myts(0), Mid(myts(1), 1, Len(myts(1)) - 2))
                fo.Dispose()
            Catch ex As Exception
                Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                _Fonts = "宋体,9pt"
            End Try

            If g Is Nothing Then Exit Sub

            ' A control that is not a myDropDown throws on this cast and is reported through the
            ' outer catch with code "19006".
            With CType(g, myDropDown)
                .context = _StrText
            End With
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19006", "", "")
        End Try
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get      ' This property is used to identify the        ' DrawItem class.            
            Return "DropDown"
        End Get
    End Property


    ''' <summary>
    ''' The toolbox shows the shared rectangle image for this item.
    ''' </summary>
    Public Overrides ReadOnly Property IconImage() As Image
        Get      ' This property represents a way to obtain       
            ' the image that is displayed in the toolbox.            
            Return GetIconImage("rectangle.png")
        End Get
    End Property

    ''' <summary>
    ''' Takes the bounds directly in pixels; unlike ControlProperty, it does not go through the
    ''' _x/_y/_width/_height values.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, _
            ByVal w As Integer, ByVal h As Integer)

        ' Because the base class (DrawItem) is abstract        ' (MustInherit), you cannot make an instance of it        ' directly, so this constructor cannot call its constructor.        ' This constructor simply creates objects like a DrawItem does.        ' Constructors are not inherited.  
        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = w
        m_rectangle.Height = h
    End Sub

    ''' <summary>
    ''' Nothing is painted while InEdit is set. Otherwise the selection overlay is drawn first and
    ''' the outline and button after it, so the button is drawn over the dotted inner rectangle.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics)
        Try
            If Not InEdit Then
                '----------------------------------------------------------
                If Me.Selected = True AndAlso FillColor = Color.Transparent Then
                    ' The overlay appears only for a selected item whose FillColor is transparent.
                    Using SoildBrush As New SolidBrush(Color.FromArgb(60, Color.White))
                        Using dashstyle As New Pen(Color.Black)
                            dashstyle.DashStyle = Drawing2D.DashStyle.Dash
                            dashstyle.DashPattern = New Single() {3, 3}
                            ' Dashed guide lines run from the left edge of the surface (x = 0) to
                            ' the top-left corner, and from the top edge (y = 0) down to it.
                            g.DrawLine(dashstyle, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                            g.DrawLine(dashstyle, Rectangle.X, 0, Rectangle.X, Rectangle.Y)

                            Dim tpintFontSize As Integer
                            Dim tplabFont As New Font("Verdana", 7)
                            tpintFontSize = tplabFont.Height
                            Dim tpCurrentpoint As Point
                            ' The position label normally sits just above the item. When the item
                            ' is too close to the top for the label's height, it moves below the
                            ' bottom edge. For example, with a label height of 12 and Rectangle.Y
                            ' = 5, it is drawn at Y + Height + 2.
                            If Rectangle.Y < tpintFontSize Then
                                tpCurrentpoint = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                            Else
                                tpCurrentpoint = New Point(Rectangle.X + 2, Rectangle.Y - tpintFontSize - 5)
                            End If
                            g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Rectangle.X, 96), Fun.Pixel_CM(Rectangle.Y, 96), Fun.Pixel_CM(Rectangle.Width, 96), Fun.Pixel_CM(Rectangle.Height, 96)), tplabFont, Brushes.Blue, tpCurrentpoint)
                            tplabFont.Dispose()


                            ' While selected, every repaint writes the current pixel bounds back
                            ' into the grid values through Fun.Pixel_CM, so dragging or resizing
                            ' shows up in FLeft, FTop, FWidth and FHeight.
                            _x = Fun.Pixel_CM(Rectangle.X, 96)
                            _y = Fun.Pixel_CM(Rectangle.Y, 96)
                            _width = Fun.Pixel_CM(Rectangle.Width, 96)
                            _height = Fun.Pixel_CM(Rectangle.Height, 96)

                            Dim PenCG As New Pen(Color.Black, 1)
                            PenCG.DashStyle = Drawing2D.DashStyle.Dot

                            ' The outer dotted frame is offset 3 pixels on every side, so it is 6
                            ' pixels wider and taller than the item. The inner frame lies exactly
                            ' on the raw m_rectangle.
                            g.DrawRectangle(PenCG, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                            g.DrawRectangle(PenCG, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                            dashstyle.Dispose()
                            PenCG.Dispose()
                        End Using
                        SoildBrush.Dispose()
                    End Using
                End If
                '------------------------------------------------------------
                Using pen As New Pen(LineColor, LineWidth)
                    '填充下拉框的小按钮
                    Dim W As Integer = 15
                    ' The button strip is the rightmost 15 pixels at full height. For m_rectangle
                    ' X = 100 and Width = 120, it starts at 205 and ends at 220, the item's right
                    ' edge.
                    Dim rect As New Rectangle(Me.m_rectangle.X + (Me.m_rectangle.Width - W), Me.m_rectangle.Y, W, Me.m_rectangle.Height)
                    Dim fmt As New StringFormat
                    fmt.LineAlignment = StringAlignment.Center
                    fmt.Alignment = StringAlignment.Center
                    ' The arrow glyph is centred both ways in the silver strip through fmt.
                    Using silverBrush As New SolidBrush(Color.Silver), arrowFont As New Font("宋体", 9)
                        g.FillRectangle(silverBrush, rect)
                        g.DrawString("▼", arrowFont, Brushes.Black, rect, fmt)
                    End Using
                    ' The outline uses the normalized rectangle, so an item whose width or height
                    ' went negative during a drag is still drawn as a proper box.
                    g.DrawRectangle(pen, GetNormalizedRectangle(m_rectangle))
                End Using
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19001", "", "")
        End Try
    End Sub 'Draw

#Region " Size Handlers "

    ''' <summary>
    ''' Writes the four bounds unchanged; MoveHandleTo relies on this to store the clamped edges it
    ''' computes.
    ''' </summary>
    Protected Sub SetRectangle(ByVal x As Integer, _
            ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)

        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = width
        m_rectangle.Height = height
    End Sub 'SetRectangle
    ' Return the number of handles used to manipulate
    ' this object.
    Public Overrides ReadOnly Property HandleCount() As Integer
        Get
            ' Eight handles, numbered 1 to 8 in reading order: three along the top, two at the
            ' middle sides, three along the bottom. GetHandle, GetHandleCursor, MoveHandleTo and
            ' HitTest all use this numbering.
            Return 8
        End Get
    End Property

    ' Return the location of the indicated handle.
    Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
        Try
            Dim x As Integer
            Dim y As Integer
            ' Every handle is pushed 2 pixels outward from the edge it belongs to, so it sits just
            ' outside the outline.
            Dim hs As Integer = 2

            ' The centres use integer division, so an odd width rounds down: a width of 101 puts
            ' the middle handles 50 pixels from the left.
            Dim xCenter As Integer = m_rectangle.X + m_rectangle.Width \ 2
            Dim yCenter As Integer = m_rectangle.Y + m_rectangle.Height \ 2
            Dim xRight As Integer = m_rectangle.X + m_rectangle.Width
            Dim yBottom As Integer = m_rectangle.Y + m_rectangle.Height

            ' A handle number outside 1 to 8 leaves the point at the raw top-left corner. For
            ' bounds (10, 20, 100, 40), handle 8 is at (112, 62) and handle 2 is at (60, 18).
            x = m_rectangle.X
            y = m_rectangle.Y
            Select Case handleNumber
                Case 1
                    x = m_rectangle.X - hs
                    y = m_rectangle.Y - hs
                Case 2
                    x = xCenter
                    y = m_rectangle.Y - hs
                Case 3
                    x = xRight + hs
                    y = m_rectangle.Y - hs
                Case 4
                    x = m_rectangle.X - hs
                    y = yCenter
                Case 5
                    x = xRight + hs
                    y = yCenter
                Case 6
                    x = m_rectangle.X - hs
                    y = yBottom + hs
                Case 7
                    x = xCenter
                    y = yBottom + hs
                Case 8
                    x = xRight + hs
                    y = yBottom + hs
            End Select

            Return New Point(x, y)
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19002", "", "")
        End Try
    End Function 'GetHandle

    ' Return the proper Cursor to use in this location.
    Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
        ' Handles that sit on the same diagonal get the same cursor: 1 and 8 share SizeNWSE, and 3
        ' and 6 share SizeNESW. Any number outside 1 to 8 gets the default cursor.
        Dim Cur As Cursor = Cursors.Default    ' Return the cursor needed for this handle.
        Select Case handleNumber
            Case 1           ' Top left.
                Cur = Cursors.SizeNWSE
            Case 2           ' Top middle.
                Cur = Cursors.SizeNS
            Case 3           ' Top right.
                Cur = Cursors.SizeNESW
            Case 4           ' Middle left.
                Cur = Cursors.SizeWE
            Case 5           ' Middle right.
                Cur = Cursors.SizeWE
            Case 6           ' Bottom left.
                Cur = Cursors.SizeNESW
            Case 7           ' Bottom middle.
                Cur = Cursors.SizeNS
            Case 8           ' Bottom right.
                Cur = Cursors.SizeNWSE
        End Select

        ' Return the cursor.
        Return Cur
    End Function 'GetHandleCursor
    ' Move this object.
    Public Overrides Sub MoveHandleTo(ByVal point As Point, _
            ByVal handleIndex As Integer)
        ' Each drag keeps the item at least sw pixels wide and sh pixels tall. An edge dragged
        ' past the opposite edge stops 10 pixels from it instead of crossing over.
        Try
            Dim sw As Integer = 10
            Dim sh As Integer = 10

            ' The starting edges come from the normalized Rectangle property, so a rectangle with
            ' negative size is flipped before any edge is moved.
            Dim MoveX1 As Integer = Rectangle.Left
            Dim moveX2 As Integer = Rectangle.Right
            Dim moveY1 As Integer = Rectangle.Top
            Dim moveY2 As Integer = Rectangle.Bottom
            ' When Locked is not 1, no handle is applied, and the call below only stores the
            ' normalized copy of the current bounds.
            If Me.Locked = 1 Then
                Select Case handleIndex
                    Case 1           '左上角
                        ' For handle 1, each axis is clamped on its own: whichever branch runs,
                        ' left ends no further right than right - 10 and top no further down than
                        ' bottom - 10, and otherwise the edges follow the pointer.
                        If point.X > moveX2 - sw Then
                            MoveX1 = moveX2 - sw
                            moveY1 = point.Y
                            If point.Y > moveY2 - sh Then moveY1 = moveY2 - sh
                        Else
                            If point.Y > moveY2 - sh Then
                                moveY1 = moveY2 - sh
                                MoveX1 = point.X
                                If point.X > moveX2 - sw Then MoveX1 = moveX2 - sw
                            Else
                                MoveX1 = point.X
                                moveY1 = point.Y
                            End If
                        End If
                    Case 2           '上
                        If point.Y >= moveY2 - sh Then
                            moveY1 = moveY2 - sh
                        Else
                            moveY1 = point.Y
                        End If
                    Case 3           '右上
                        ' The top-right handle works like handle 1, but it moves the right edge,
                        ' clamped to at least left + 10, together with the top edge.
                        If point.X <= MoveX1 + sw Then
                            moveX2 = MoveX1 + sw

                            moveY1 = point.Y
                            If point.Y >= moveY2 - sh Then moveY1 = moveY2 - sh
                        Else
                            If point.Y >= moveY2 - sh Then
                                moveY1 = moveY2 - sh

                                moveX2 = point.X
                                If point.X <= MoveX1 + sw Then moveX2 = MoveX1 + sw
                            Else
                                moveX2 = point.X
                                moveY1 = point.Y
                            End If
                        End If
                    Case 4           '左
                        ' For example, with a right edge at 200, dragging the left handle to X =
                        ' 195 gives 195 >= 190, so the left edge stops at 190 and the width
                        ' becomes 10.
                        If point.X >= moveX2 - sw Then
                            MoveX1 = moveX2 - sw
                        Else
                            MoveX1 = point.X
                        End If
                    Case 5           '右
                        ' The right edge follows the pointer but stays at least 10 pixels past the
                        ' left edge.
                        If point.X <= MoveX1 + sw Then
                            moveX2 = MoveX1 + sw
                        Else
                            moveX2 = point.X
                        End If
                    Case 6           '左下
                        ' The bottom-left handle moves the left edge (at most right - 10) and the
                        ' bottom edge (at least top + 10).
                        If point.X >= moveX2 - sw Then
                            MoveX1 = moveX2 - sw
                            moveY2 = point.Y
                            If point.Y <= moveY1 + sh Then moveY2 = moveY1 + sh
                        Else
                            If point.Y <= moveY1 + sh Then
                                moveY2 = moveY1 + sh
                                MoveX1 = point.X
                                If point.X >= moveX2 - sw Then MoveX1 = moveX2 - sw
                            Else
                                MoveX1 = point.X
                                moveY2 = point.Y
                            End If
                        End If
                    Case 7           '下
                        If point.Y <= moveY1 + sh Then
                            moveY2 = moveY1 + sh
                        Else
                            moveY2 = point.Y
                        End If
                    Case 8           '右下
                        ' The bottom-right handle moves the right and bottom edges, each kept at
                        ' least 10 pixels from the opposite edge.
                        If point.X <= MoveX1 + sw Then

                            moveX2 = MoveX1 + sw

                            moveY2 = point.Y
                            If point.Y <= moveY1 + sh Then moveY2 = moveY1 + sh
                        Else
                            If point.Y <= moveY1 + sh Then
                                moveY2 = moveY1 + sh

                                moveX2 = point.X
                                If point.X <= MoveX1 + sw Then moveX2 = MoveX1 + sw
                            Else
                                moveX2 = point.X
                                moveY2 = point.Y
                            End If
                        End If
                End Select
            End If
            ' Set the proper rectangle.
            SetRectangle(MoveX1, moveY1, moveX2 - MoveX1, moveY2 - moveY1)
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19004", "", "")
        End Try
    End Sub ' MoveHandleTo
#End Region
    ' See if the rectangle intersects this object's bounds.
    Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
        ' Tests against the raw m_rectangle, not the normalized Rectangle.
        Return selectRect.IntersectsWith(m_rectangle)
    End Function

    Public Overrides Function RectObject() As Rectangle
        ' Returns the stored field as it is, which can have negative width or height until
        ' Normalize runs.
        Return m_rectangle
    End Function

#Region " Property "
    ''' <summary>
    ''' Pixel bounds on the design surface. Constructors, ControlProperty, the handle and align
    ''' members and Move all write this one field.
    ''' </summary>
    Dim m_rectangle As Rectangle  ' 矩形属性
    ''' <summary>
    ''' Default font string in the "family,sizeUU" form that ControlProperty parses, and the value
    ''' it falls back to.
    ''' </summary>
    Dim _Fonts As String = "宋体,9pt"
    Dim _AlignV As Integer = 1 '垂直对齐
    Dim _AlignH As Integer = 0 '水平对齐
    ''' <summary>
    ''' The getter and setter both normalize, so code that goes through this property always sees a
    ''' non-negative width and height, while direct writes to m_rectangle may not.
    ''' </summary>
    <System.ComponentModel.DisplayName("位置"), System.ComponentModel.Browsable(False)> Public Property Rectangle() As Rectangle
        ' Return the bounding rectangle for this drawitem.
        Get
            Return GetNormalizedRectangle(m_rectangle)
        End Get

        ' When you set this, adjust the rectangle.
        Set(ByVal Value As Rectangle)
            m_rectangle = GetNormalizedRectangle(Value)
        End Set
    End Property
    ''' <summary>
    ''' When True, Draw paints nothing for this item.
    ''' </summary>
    Public InEdit As Boolean

    ''' <summary>
    ''' Set from ControlName each time ControlProperty runs, overwriting any value assigned through
    ''' FName.
    ''' </summary>
    Dim _Name As String = ""
    <System.ComponentModel.Browsable(False)> _
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    ''' <summary>
    ''' Layout value kept alongside m_rectangle. ControlProperty reads it through Fun.CM_Pixel, and
    ''' Draw rewrites it through Fun.Pixel_CM while the item is selected.
    ''' </summary>
    Dim _x As Double
    ' 左边距
    <System.ComponentModel.DisplayName("左边距"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("位置")> _
    Public Property FLeft() As Double
        Get
            Return _x
        End Get
        Set(ByVal Value As Double)
            _x = Value
        End Set
    End Property
    Dim _y As Double
    ' 上边距
    <System.ComponentModel.DisplayName("上边距"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("位置")> _
    Public Property FTop() As Double
        Get
            Return _y
        End Get
        Set(ByVal Value As Double)
            _y = Value
        End Set
    End Property
    Dim _width As Double
    ' 宽度
    <System.ComponentModel.DisplayName("宽度"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("位置")> _
    Public Property FWidth() As Double
        Get
            Return _width
        End Get
        Set(ByVal Value As Double)
            _width = Value
        End Set
    End Property
    Dim _height As Double
    ' 高度
    <System.ComponentModel.DisplayName("高度"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("位置")> _
    Public Property FHeight() As Double
        Get
            Return _height
        End Get
        Set(ByVal Value As Double)
            _height = Value
        End Set
    End Property
    Private _FExpression As String = ""
    ' 表达式
    <System.ComponentModel.DisplayName("表达式"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("杂项")> _
    <System.ComponentModel.Editor(GetType(PropertyGridExpressionItem), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal Value As String)
            _FExpression = Value
        End Set
    End Property
    ''' <summary>
    ''' Copied into the hosted control's context member by ControlProperty.
    ''' </summary>
    Private _StrText As String = "" ' 内容
    <System.ComponentModel.DisplayName("内容"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    Public Property StrText() As String
        Get
            Return _StrText
        End Get
        Set(ByVal Value As String)
            _StrText = Value
        End Set
    End Property
    ' 字体
    <System.ComponentModel.DisplayName("字体"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    <System.ComponentModel.Editor(GetType(PropertyGridFontItem), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FFont() As String
        Get
            Return _Fonts
        End Get
        Set(ByVal Value As String)
            _Fonts = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Boolean but shown in the grid as an Integer through PropertyGridBoolItem.
    ''' </summary>
    Dim _IsFontAutoZoom As Boolean = False
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    <System.ComponentModel.DisplayName("字体自动缩放")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBoolItem))> _
    Public Property FIsFontAutoZoom() As Integer
        Get
            ' Inverted encoding: True is exposed as 0 and False as 1.
            Return IIf(_IsFontAutoZoom, 0, 1)
        End Get
        Set(ByVal Value As Integer)
            ' Only 0 turns the flag on; 1 and any other value turn it off. Setting 0 makes the
            ' getter return 0 again.
            _IsFontAutoZoom = IIf(Value = 0, True, False)
        End Set
    End Property

    ''' <summary>
    ''' Same 0-means-on encoding as FIsFontAutoZoom. ControlProperty clears auto-zoom whenever this
    ''' flag is on.
    ''' </summary>
    Dim _IsFontAutoFit As Boolean = False
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    <System.ComponentModel.DisplayName("自动适应")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBoolItem))> _
    Public Overrides Property FIsFontAutoFit() As Integer
        Get
            Return IIf(_IsFontAutoFit, 0, 1)
        End Get
        Set(ByVal Value As Integer)
            _IsFontAutoFit = IIf(Value = 0, True, False)
        End Set
    End Property
    ' AlignV 垂直对齐
    <System.ComponentModel.DisplayName("垂直对齐"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridAlginHItem))> _
    Public Property AlignV() As Integer
        Get
            Return _AlignV
        End Get
        Set(ByVal Value As Integer)
            _AlignV = Value
        End Set
    End Property
    ' AlignH 水平对齐
    <System.ComponentModel.DisplayName("水平对齐"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("显示")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridAlginVItem))> _
    Public Property AlignH() As Integer
        Get
            Return _AlignH
        End Get
        Set(ByVal Value As Integer)
            _AlignH = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain stored number with no checks on range or duplicates; nothing in this class reads it.
    ''' </summary>
    Dim _FTab As Integer
    <System.ComponentModel.DisplayName("TAB顺序"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("杂项")> _
   Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal Value As Integer)
            _FTab = Value
        End Set
    End Property
    ''' <summary>
    ''' The FBaseClass value and the FBaseItem* values below are plain integers whose choices come
    ''' from their TypeConverter classes. This class only stores them.
    ''' </summary>
    Dim _BaseClass As Integer
    <System.ComponentModel.DisplayName("基础资料类型"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseClass))> _
    Public Overrides Property FBaseClass() As Integer
        Get
            Return _BaseClass
        End Get
        Set(ByVal Value As Integer)
            _BaseClass = Value
        End Set
    End Property

    Dim _BaseItemUse As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemUse))> _
    Public Property FBaseItemUse() As Integer
        Get
            Return _BaseItemUse
        End Get
        Set(ByVal Value As Integer)
            _BaseItemUse = Value
        End Set
    End Property
    Dim _BaseItemSummary As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemSummary))> _
    Public Property FBaseItemSummary() As Integer
        Get
            Return _BaseItemSummary
        End Get
        Set(ByVal Value As Integer)
            _BaseItemSummary = Value
        End Set
    End Property
    Dim _BaseItemPayee As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemPayee))> _
    Public Property FBaseItemPayee() As Integer
        Get
            Return _BaseItemPayee
        End Get
        Set(ByVal Value As Integer)
            _BaseItemPayee = Value
        End Set
    End Property
    Dim _BaseItemRemitter As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemRemitter))> _
    Public Property FBaseItemRemitter() As Integer
        Get
            Return _BaseItemRemitter
        End Get
        Set(ByVal Value As Integer)
            _BaseItemRemitter = Value
        End Set
    End Property
    Dim _BaseItemConsignee As Integer
    Dim _BaseItemConsignor As Integer
    Dim _BaseItemCustom1 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom1))> _
    Public Property FBaseItemCustom1() As Integer
        Get
            Return _BaseItemCustom1
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom1 = Value
        End Set
    End Property
    Dim _BaseItemCustom2 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom2))> _
    Public Property FBaseItemCustom2() As Integer
        Get
            Return _BaseItemCustom2
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom2 = Value
        End Set
    End Property
    Dim _BaseItemCustom3 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom3))> _
    Public Property FBaseItemCustom3() As Integer
        Get
            Return _BaseItemCustom3
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom3 = Value
        End Set
    End Property
    Dim _BaseItemCustom4 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom4))> _
    Public Property FBaseItemCustom4() As Integer
        Get
            Return _BaseItemCustom4
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom4 = Value
        End Set
    End Property
    Dim _BaseItemCustom5 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom5))> _
    Public Property FBaseItemCustom5() As Integer
        Get
            Return _BaseItemCustom5
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom5 = Value
        End Set
    End Property
    Dim _BaseItemCustom6 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom6))> _
    Public Property FBaseItemCustom6() As Integer
        Get
            Return _BaseItemCustom6
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom6 = Value
        End Set
    End Property
    Dim _BaseItemCustom7 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom7))> _
    Public Property FBaseItemCustom7() As Integer
        Get
            Return _BaseItemCustom7
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom7 = Value
        End Set
    End Property
    Dim _BaseItemCustom8 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom8))> _
    Public Property FBaseItemCustom8() As Integer
        Get
            Return _BaseItemCustom8
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom8 = Value
        End Set
    End Property
    Dim _BaseItemCustom9 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom9))> _
    Public Property FBaseItemCustom9() As Integer
        Get
            Return _BaseItemCustom9
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom9 = Value
        End Set
    End Property
    Dim _BaseItemCustom10 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom10))> _
    Public Property FBaseItemCustom10() As Integer
        Get
            Return _BaseItemCustom10
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom10 = Value
        End Set
    End Property
    Dim _BaseItemCustom11 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom11))> _
    Public Property FBaseItemCustom11() As Integer
        Get
            Return _BaseItemCustom11
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom11 = Value
        End Set
    End Property
    Dim _BaseItemCustom12 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom12))> _
    Public Property FBaseItemCustom12() As Integer
        Get
            Return _BaseItemCustom12
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom12 = Value
        End Set
    End Property
    Dim _BaseItemCustom13 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom13))> _
    Public Property FBaseItemCustom13() As Integer
        Get
            Return _BaseItemCustom13
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom13 = Value
        End Set
    End Property
    Dim _BaseItemCustom14 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom14))> _
    Public Property FBaseItemCustom14() As Integer
        Get
            Return _BaseItemCustom14
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom14 = Value
        End Set
    End Property
    Dim _BaseItemCustom15 As Integer
    <System.ComponentModel.DisplayName("基础资料项目"), System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("资料")> _
    <System.ComponentModel.TypeConverter(GetType(PropertyGridBaseItemCustom15))> _
    Public Property FBaseItemCustom15() As Integer
        Get
            Return _BaseItemCustom15
        End Get
        Set(ByVal Value As Integer)
            _BaseItemCustom15 = Value
        End Set
    End Property
    ' Return a normalized rectangle.
    Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal _
                x2 As Integer, ByVal y2 As Integer) As Rectangle
        ' Swaps the coordinates so x1 <= x2 and y1 <= y2, giving a rectangle with non-negative
        ' size. For example, (50, 30) and (10, 70) give X = 10, Y = 30, Width = 40, Height = 40.
        Try
            Dim temp As Integer
            If x2 < x1 Then
                temp = x2
                x2 = x1
                x1 = temp
            End If

            If y2 < y1 Then
                temp = y2
                y2 = y1
                y1 = temp
            End If

            Return New Rectangle(x1, y1, x2 - x1, y2 - y1)
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19005", "", "")
        End Try
    End Function 'GetNormalizedRectangle

    Shared Function GetNormalizedRectangle(ByVal p1 As Point, _
                ByVal p2 As Point) As Rectangle
        ' The two points may be any opposite corners in any order.
        Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
    End Function 'GetNormalizedRectangle

    Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
        ' Passes the far corner, not the size, so a rectangle at X = 50 with Width = -20 comes
        ' back as X = 30 with Width = 20.
        Return GetNormalizedRectangle(r.X, r.Y, _
                  r.X + r.Width, r.Y + r.Height)
    End Function 'GetNormalizedRectangle
#End Region

    ' See if this object contains the point.
    Public Overrides Function HitTest(ByVal point As Point) As Integer
        Try
            ' Handles are tested only on a selected item, and before the body, so a handle that
            ' overlaps the body wins. The result is a handle number from 1 to 8, 0 for the body,
            ' or -1 for a miss.
            If Me.Selected Then
                Dim i As Integer
                For i = 1 To Me.HandleCount
                    If Me.GetHandleRectangle(i).Contains(point) Then
                        Return i
                    End If
                Next i
            End If

            ' See if the point is inside the object.
            If Me.PointInObject(point) Then
                Return 0
            End If

            ' The point is not over this object.
            Return -1
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Call CommonClass.ModCommon.MsgShow(ex, "19003", "", "")
        End Try
    End Function
    ' See if this object contains the point.
    Public Overrides Function PointInObject(ByVal point As Point) _
                  As Boolean
        ' Like IntersectsWith, this uses the raw field, so it matches the drawn area only after
        ' the bounds have been normalized.
        Return m_rectangle.Contains(point)
    End Function
    ''' <summary>
    ''' The align members take absolute positions or sizes despite the delta names, and they change
    ''' the item only when Locked equals 1.
    ''' </summary>
    Public Overrides Sub TopLoc(ByVal deltaY As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Y = deltaY
        End If
    End Sub
    Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Y = deltaY
            ' Places the bottom edge at deltaY: with deltaY = 300 and Height = 40, Y becomes 260.
            m_rectangle.Y = deltaY - m_rectangle.Height
        End If
    End Sub

    Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
        If Me.Locked = 1 Then
            m_rectangle.X = deltaX
        End If
    End Sub

    Public Overrides Sub RightLoc(ByVal deltaX As Integer)
        If Me.Locked = 1 Then
            ' Places the right edge at deltaX by subtracting the current width.
            m_rectangle.X = deltaX - m_rectangle.Width
        End If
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
    ''' Sets both sizes together while leaving X and Y unchanged.
    ''' </summary>
    Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
        If Me.Locked = 1 Then
            m_rectangle.Width = width
            m_rectangle.Height = height
        End If
    End Sub

    ' Move this object.
    Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
        ' Unlike the align members, this adds the offsets to the current position.
        If Me.Locked = 1 Then
            m_rectangle.X += deltaX
            m_rectangle.Y += deltaY
        End If
    End Sub

    ''' <summary>
    ''' Fits the hosted control inside the outline. Bounds (100, 50, 120, 24) put it at (102, 52)
    ''' with size 117 by 21.
    ''' </summary>
    Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
        ' Any assignment that throws is skipped, and the remaining assignments still run.
        On Error Resume Next
        g.Width = Me.Rectangle.Width - 3
        g.Height = Me.Rectangle.Height - 3
        g.Location = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y + 2)
    End Sub

    ' Normalize the rectangle.
    Public Overrides Sub Normalize()
        ' Rewrites the field so that the raw readers, such as RectObject, PointInObject and
        ' IntersectsWith, agree with the normalized Rectangle property.
        m_rectangle = GetNormalizedRectangle(m_rectangle)
    End Sub


End Class
End Namespace
