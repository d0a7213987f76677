' Models a drop-down field on a design surface. It keeps its position twice: as Double properties
' edited in a property grid, and as an integer pixel rectangle used for drawing and hit-testing.
' ControlProperty converts the Doubles into m_rectangle through CM_Pixel, checks the font string
' and pushes the text into a hosted myDropDown. Draw, while the item is selected, converts
' m_rectangle back through Pixel_CM into the Doubles. Grab-handle resizing runs through GetHandle,
' HitTest, GetHandleCursor and MoveHandleTo, and together with the alignment helpers and Move it
' changes the position only when Locked equals 1.
Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem

    Public Class DrawDropDown
        Inherits DrawItemBase

#Region "屬性"
        ''' <summary>
        ''' Position and size as Doubles, the values shown in the property grid. ControlProperty
        ''' converts them into m_rectangle, and Draw rewrites them from it while the item is
        ''' selected.
        ''' </summary>
        Private _x, _y, _width, _height As Double
        Private _Name As String = ""
        ''' <summary>
        ''' Font as "name,size" where the size carries a two-character unit suffix; the default
        ''' parses as a font name plus 9. ControlProperty resets any string it cannot parse back to
        ''' this default.
        ''' </summary>
        Private _Fonts As String = "宋体,9pt"
        Private _AlignV As Integer = 1
        Private _AlignH As Integer = 0
        ''' <summary>
        ''' Pixel rectangle used for drawing, hit-testing and handle dragging. The constructor,
        ''' SetRectangle and the alignment helpers write it raw, so it can hold a negative width or
        ''' height until Normalize or MoveHandleTo rewrites it.
        ''' </summary>
        Private m_rectangle As Rectangle
        ''' <summary>
        ''' When True, Draw returns before painting anything.
        ''' </summary>
        Public InEdit As Boolean = False
        Private _FExpression As String = ""
        Private _BaseClass As Integer
        Private _StrText As String = ""
        ''' <summary>
        ''' Stored as Booleans but exposed as Integers with inverted coding (0 means True).
        ''' ControlProperty clears _IsFontAutoZoom whenever _IsFontAutoFit is set.
        ''' </summary>
        Private _IsFontAutoZoom As Boolean = False
        Private _IsFontAutoFit As Boolean = False
        Private _FTab As Integer
        ''' <summary>
        ''' The _BaseItem fields hold integer codes. Those that have properties below share one
        ''' display name and category, and differ only in their TypeConverter class.
        ''' </summary>
        Private _BaseItemUse As Integer
        Private _BaseItemSummary As Integer
        Private _BaseItemPayee As Integer
        Private _BaseItemRemitter As Integer
        Private _BaseItemConsignee As Integer
        Private _BaseItemConsignor As Integer
        Private _BaseItemCustom1 As Integer
        Private _BaseItemCustom2 As Integer
        Private _BaseItemCustom3 As Integer
        Private _BaseItemCustom4 As Integer
        Private _BaseItemCustom5 As Integer
        Private _BaseItemCustom6 As Integer
        Private _BaseItemCustom7 As Integer
        Private _BaseItemCustom8 As Integer
        Private _BaseItemCustom9 As Integer
        Private _BaseItemCustom10 As Integer
        Private _BaseItemCustom11 As Integer
        Private _BaseItemCustom12 As Integer
        Private _BaseItemCustom13 As Integer
        Private _BaseItemCustom14 As Integer
        Private _BaseItemCustom15 As Integer
#End Region

#Region "----- Custom Properties -----"
        ''' <summary>
        ''' Both the getter and the setter normalize, so reading this property never gives a
        ''' negative width or height, even when m_rectangle holds one.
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

        <Browsable(False)> _
        Public Property FName() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        ''' <summary>
        ''' These four Double properties do not touch m_rectangle. A grid edit appears on the canvas
        ''' only after ControlProperty recomputes the rectangle.
        ''' </summary>
        <DisplayName("左边距"), Browsable(True), Category("位置")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal value As Double)
                _x = value
            End Set
        End Property
        <DisplayName("上边距"), Browsable(True), Category("位置")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal value As Double)
                _y = value
            End Set
        End Property
        <DisplayName("宽度"), Browsable(True), Category("位置")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal value As Double)
                _width = value
            End Set
        End Property
        <DisplayName("高度"), Browsable(True), Category("位置")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal value As Double)
                _height = value
            End Set
        End Property
        <DisplayName("内容"), Browsable(True), Category("显示")> _
        Public Property StrText() As String
            Get
                Return _StrText
            End Get
            Set(ByVal Value As String)
                _StrText = Value
            End Set
        End Property

        ''' <summary>
        ''' The editor produces the string that ControlProperty later splits at the comma. A value
        ''' with no comma, or with a non-numeric size, is replaced by the default there.
        ''' </summary>
        <Browsable(True), Category("显示")> _
        <DisplayName("字体")> _
        <Editor(GetType(PropertyGridFontItem), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property FFont() As String
            Get
                Return _Fonts
            End Get
            Set(ByVal value As String)
                _Fonts = value
            End Set
        End Property

        ''' <summary>
        ''' Inverted mapping where 0 means enabled. Setting 0 stores True and reads back 0; setting
        ''' 1, or any other number such as 5, stores False and reads back 1.
        ''' </summary>
        <DisplayName("字体自动缩放"), Browsable(True), Category("显示")> _
        <TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property FIsFontAutoZoom() As Integer
            Get
                Return IIf(_IsFontAutoZoom, 0, 1)
            End Get
            Set(ByVal value As Integer)
                _IsFontAutoZoom = IIf(value = 0, True, False)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same inverted coding as FIsFontAutoZoom. When enabled it takes precedence,
        ''' because ControlProperty then switches auto-zoom off.
        ''' </summary>
        <DisplayName("自动适应"), Browsable(True), Category("显示")> _
        <TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Overrides Property FIsFontAutoFit() As Integer
            Get
                Return IIf(_IsFontAutoFit, 0, 1)
            End Get
            Set(ByVal value As Integer)
                _IsFontAutoFit = IIf(value = 0, True, False)
            End Set
        End Property


        <DisplayName("垂直对齐"), Browsable(True), Category("显示")> _
         <TypeConverter(GetType(PropertyGridAlginHItem))> _
         Public Property AlignV() As Integer
            Get
                Return _AlignV
            End Get
            Set(ByVal Value As Integer)
                _AlignV = Value
            End Set
        End Property

        <DisplayName("水平对齐"), Browsable(True), Category("显示")> _
         <TypeConverter(GetType(PropertyGridAlginVItem))> _
         Public Property AlignH() As Integer
            Get
                Return _AlignH
            End Get
            Set(ByVal Value As Integer)
                _AlignH = Value
            End Set
        End Property

        <DisplayName("表达式"), Browsable(True), Category("杂项")> _
        <Editor(GetType(PropertyGridExpressionItem), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property FExpression() As String
            Get
                Return _FExpression
            End Get
            Set(ByVal value As String)
                _FExpression = value
            End Set
        End Property
        <DisplayName("TAB顺序"), Browsable(True), Category("杂项")> _
       Public Property FTab() As Integer
            Get
                Return _FTab
            End Get
            Set(ByVal value As Integer)
                _FTab = value
            End Set
        End Property
        <DisplayName("基础资料类型"), Browsable(True), Category("资料"), TypeConverter(GetType(PropertyGridBaseClass))> _
        Public Overrides Property FBaseClass() As Integer
            Get
                Return _BaseClass
            End Get
            Set(ByVal Value As Integer)
                _BaseClass = Value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemUse))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemUse() As Integer
            Get
                Return _BaseItemUse
            End Get
            Set(ByVal value As Integer)
                _BaseItemUse = value
            End Set
        End Property

        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemSummary))> _
        Public Property FBaseItemSummary() As Integer
            Get
                Return _BaseItemSummary
            End Get
            Set(ByVal value As Integer)
                _BaseItemSummary = value
            End Set
        End Property

        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemPayee))> _
        Public Property FBaseItemPayee() As Integer
            Get
                Return _BaseItemPayee
            End Get
            Set(ByVal value As Integer)
                _BaseItemPayee = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
         <TypeConverter(GetType(PropertyGridBaseItemRemitter))> _
        Public Property FBaseItemRemitter() As Integer
            Get
                Return _BaseItemRemitter
            End Get
            Set(ByVal value As Integer)
                _BaseItemRemitter = value
            End Set
        End Property

        <TypeConverter(GetType(PropertyGridBaseItemCustom1))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom1() As Integer
            Get
                Return _BaseItemCustom1
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom1 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom2))> _
        Public Property FBaseItemCustom2() As Integer
            Get
                Return _BaseItemCustom2
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom2 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom3))> _
        Public Property FBaseItemCustom3() As Integer
            Get
                Return _BaseItemCustom3
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom3 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom4))> _
        Public Property FBaseItemCustom4() As Integer
            Get
                Return _BaseItemCustom4
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom4 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom5))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom5() As Integer
            Get
                Return _BaseItemCustom5
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom5 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom6))> _
        Public Property FBaseItemCustom6() As Integer
            Get
                Return _BaseItemCustom6
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom6 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom7))> _
        Public Property FBaseItemCustom7() As Integer
            Get
                Return _BaseItemCustom7
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom7 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom8))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom8() As Integer
            Get
                Return _BaseItemCustom8
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom8 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom9))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom9() As Integer
            Get
                Return _BaseItemCustom9
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom9 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom10))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom10() As Integer
            Get
                Return _BaseItemCustom10
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom10 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom11))> _
        Public Property FBaseItemCustom11() As Integer
            Get
                Return _BaseItemCustom11
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom11 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom12))> _
        Public Property FBaseItemCustom12() As Integer
            Get
                Return _BaseItemCustom12
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom12 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom13))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom13() As Integer
            Get
                Return _BaseItemCustom13
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom13 = value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridBaseItemCustom14))> _
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        Public Property FBaseItemCustom14() As Integer
            Get
                Return _BaseItemCustom14
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom14 = value
            End Set
        End Property
        <DisplayName("基础资料项目"), Browsable(True), Category("资料")> _
        <TypeConverter(GetType(PropertyGridBaseItemCustom15))> _
        Public Property FBaseItemCustom15() As Integer
            Get
                Return _BaseItemCustom15
            End Get
            Set(ByVal value As Integer)
                _BaseItemCustom15 = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Brings the item up to date from its Double properties and pushes the text into the
        ''' hosted control. The rectangle is rebuilt first, so grid edits of FLeft and the others
        ''' reach the canvas here. If this runs before a selected Draw has written a dragged
        ''' rectangle back into the Doubles, the drag is overwritten by the older Double values.
        ''' </summary>
        Public Overrides Sub ControlProperty(ByVal g As Control)
            Try
                Me.m_rectangle.X = CM_Pixel(Me._x, 96)
                Me.m_rectangle.Y = CM_Pixel(Me._y, 96)
                Me.m_rectangle.Width = CM_Pixel(Me._width, 96)
                Me.m_rectangle.Height = CM_Pixel(Me._height, 96)
                ' FName mirrors ControlName from the base class on every call.
                Me.FName = ControlName
                ' Auto-fit and auto-zoom are treated as exclusive, and auto-fit wins.
                If _IsFontAutoFit = True Then
                    Me._IsFontAutoZoom = False
                End If
                Dim aryFonts() As String
                Dim fontsys As Font
                ' The font is built only to prove the string parses, then disposed at once.
                ' Example: the default splits into the font name and "9pt", and Mid drops the last
                ' two characters, leaving "9" for the Single conversion. A string with no comma
                ' fails at aryFonts(1), and one with letters in the size fails the conversion;
                ' both land in the Catch.
                Try
                    aryFonts = _Fonts.Split(","c)
                    fontsys = New Font(aryFonts(0), CType(Mid(aryFonts(1), 1, Len(aryFonts(1)) - 2), Single))
                    fontsys.Dispose()
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString)
                    ' Only the font string is reset; the rest of ControlProperty carries on.
                    _Fonts = "宋体,9pt"
                End Try
                ' With no control, only the item's own state is updated.
                If g Is Nothing = True Then Return
                Dim myCtrl As myDropDown
                ' The cast needs a myDropDown. Any other control type throws and is reported by
                ' the outer handler with code 19006, after the rectangle and font have already
                ' been updated.
                myCtrl = CType(g, myDropDown)
                myCtrl.context = Me._StrText
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19006", "", "")
            End Try
        End Sub

        ''' <summary>
        ''' Fixed type name, independent of FName.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "DropDown"
            End Get
        End Property
        Public Overrides ReadOnly Property IconImage() As Image
            Get
                Return GetIconImage("rectangle.png")
            End Get
        End Property

        ''' <summary>
        ''' Stores the pixel rectangle as given, without normalizing it and without setting the
        ''' Double properties. Those keep their defaults until Draw or a setter changes them, so
        ''' calling ControlProperty first rebuilds the rectangle from those defaults.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        ''' <summary>
        ''' Paints nothing while InEdit is set. Otherwise, when the item is selected on a
        ''' transparent fill, it first draws the position aids and syncs the Double properties. It
        ''' then always paints the outline and a drop-down button.
        ''' </summary>
        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                If Not InEdit Then
                Else
                    Exit Sub
                End If

                ' The selection aids and the write-back into _x through _height happen only in
                ' this branch. An item with a non-transparent fill therefore never updates its
                ' Double properties here.
                If Selected = True And FillColor = Color.Transparent Then
                    Using fillBrush As New SolidBrush(Color.FromArgb(60, Color.White))
                        Using outlinePen As New Pen(Color.Black)
                            outlinePen.DashStyle = Drawing2D.DashStyle.Dash
                            outlinePen.DashPattern = New Single() {3, 3}

                            ' Dashed guides run from the top of the surface down to the top-left
                            ' corner, and from the left side across to it, marking the offsets the
                            ' label reports.
                            g.DrawLine(outlinePen, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                            g.DrawLine(outlinePen, Rectangle.X, 0, Rectangle.X, Rectangle.Y)
                            Dim fontT As Font = New Font("Verdana", 7)
                            Dim textsize As Integer = fontT.Height
                            Dim starpoint As Point
                            ' The label goes above the box unless a line of text does not fit
                            ' there; in that case it goes 2 px below the bottom edge. Example:
                            ' with a label height of 12 and Y = 8 it is placed at Y + Height + 2;
                            ' with Y = 40 it is placed at 40 - 12 - 5 = 23.
                            If Rectangle.Y < textsize Then
                                starpoint = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                            Else
                                starpoint = New Point(Rectangle.X + 2, Rectangle.Y - textsize - 5)
                            End If

                            ' The label shows the Pixel_CM conversions of the normalized
                            ' rectangle, the same values stored into the Double properties just
                            ' below.
                            g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Pixel_CM(Rectangle.X, 96), Pixel_CM(Rectangle.Y, 96), Pixel_CM(Rectangle.Width, 96), Pixel_CM(Rectangle.Height, 96)), fontT, Brushes.Blue, CType(starpoint, PointF))
                            fontT.Dispose()

                            ' Writes the dragged pixel rectangle back into the Double properties,
                            ' so the property grid and the next ControlProperty call see the new
                            ' position.
                            Me._x = Pixel_CM(Rectangle.X, 96)
                            Me._y = Pixel_CM(Rectangle.Y, 96)
                            Me._width = Pixel_CM(Rectangle.Width, 96)
                            Me._height = Pixel_CM(Rectangle.Height, 96)
                            Using toPen As New Pen(Color.Black, 1)
                                toPen.DashStyle = Drawing2D.DashStyle.Dot
                                ' An outer dotted box padded 3 px on every side, plus a second one
                                ' on the exact bounds.
                                g.DrawRectangle(toPen, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                                g.DrawRectangle(toPen, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                                outlinePen.Dispose()
                                toPen.Dispose()
                            End Using
                            fillBrush.Dispose()
                        End Using
                    End Using

                End If

                Dim devicePen As New Pen(LineColor, LineWidth)
                Try
                    ' The button is a fixed 15 px strip flush with the right edge and as tall as
                    ' the box. Example: X = 50 and Width = 100 give a strip from X = 135 to 150.
                    Dim constantWidth As Integer = 15
                    Dim newRectangle As New Rectangle(m_rectangle.X + (m_rectangle.Width - constantWidth), m_rectangle.Y, constantWidth, m_rectangle.Height)

                    Dim noWrapFormat As New StringFormat
                    noWrapFormat.LineAlignment = StringAlignment.Center
                    noWrapFormat.Alignment = StringAlignment.Center
                    Using silverBrush As New SolidBrush(Color.Silver), arrowFont As New Font("宋体", 9)
                        g.FillRectangle(silverBrush, newRectangle)
                        g.DrawString("▼", arrowFont, Brushes.Black, newRectangle, noWrapFormat)
                    End Using
                    ' The outline uses the normalized rectangle, so a negative size still draws as
                    ' a proper box.
                    g.DrawRectangle(devicePen, GetNormalizedRectangle(m_rectangle))
                Finally
                    If devicePen IsNot Nothing Then CType(devicePen, IDisposable).Dispose()
                End Try
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19001", "", "")
            End Try
        End Sub
        ''' <summary>
        ''' Writes m_rectangle raw. MoveHandleTo uses it to store the edges it has computed.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub
        ''' <summary>
        ''' Must match the handle numbers that GetHandle and GetHandleCursor recognise, because
        ''' HitTest loops from 1 to this value.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property
        ''' <summary>
        ''' Handles are numbered row by row: 1 to 3 across the top (left, middle, right), 4 and 5 at
        ''' mid-height on the left and right, 6 to 8 across the bottom. Each is pushed 2 px outward.
        ''' Example: for (10, 20, 100, 40), handle 2 is (60, 18) and handle 8 is (112, 62). Numbers
        ''' outside 1 to 8 return the top-left corner unshifted, and after a caught exception the
        ''' default Point (0, 0) comes back.
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim x As Integer
                Dim y As Integer


                Const GRABBER_WIDTH As Integer = 2
                ' Base calculations
                Dim xMiddle As Integer = Me.m_rectangle.X + (Me.m_rectangle.Width \ 2)
                Dim yMiddle As Integer = Me.m_rectangle.Y + (Me.m_rectangle.Height \ 2)
                Dim xMax As Integer = Me.m_rectangle.X + Me.m_rectangle.Width
                Dim yMax As Integer = Me.m_rectangle.Y + Me.m_rectangle.Height
                ' Rectangle Grabbers
                x = Me.m_rectangle.X
                y = Me.m_rectangle.Y


                ' Rectangle
                Select Case handleNumber
                    Case 1
                        x = Me.m_rectangle.X - GRABBER_WIDTH
                        y = Me.m_rectangle.Y - GRABBER_WIDTH
                        Exit Select
                    Case 2
                        x = xMiddle
                        y = Me.m_rectangle.Y - GRABBER_WIDTH
                        Exit Select
                    Case 3
                        x = xMax + GRABBER_WIDTH
                        y = Me.m_rectangle.Y - GRABBER_WIDTH
                        Exit Select
                    Case 4
                        x = Me.m_rectangle.X - GRABBER_WIDTH
                        y = yMiddle
                        Exit Select
                    Case 5
                        x = xMax + GRABBER_WIDTH
                        y = yMiddle
                        Exit Select
                    Case 6
                        x = Me.m_rectangle.X - GRABBER_WIDTH
                        y = yMax + GRABBER_WIDTH
                        Exit Select
                    Case 7
                        x = xMiddle
                        y = yMax + GRABBER_WIDTH
                        Exit Select
                    Case 8
                        x = xMax + GRABBER_WIDTH
                        y = yMax + GRABBER_WIDTH
                        Exit Select
                End Select

                Return New Point(x, y)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19002", "", "")
            End Try
        End Function

        ''' <summary>
        ''' Returns the handle number under the point when the item is selected, 0 when the point is
        ''' inside the body, and -1 otherwise. Handles are tested before the body and in ascending
        ''' order, so where handle rectangles overlap on a tiny box the lower number wins. After a
        ''' caught exception the function returns the Integer default 0, the same value as a body
        ''' hit.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                If Selected Then
                    Dim i As Integer = 1
                    Do While i <= HandleCount
                        If GetHandleRectangle(i).Contains(point) Then
                            Return i
                        End If

                        i += 1
                    Loop
                End If

                If Me.PointInObject(point) Then
                    Return 0
                End If

                Return -1
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19003", "", "")
            End Try
        End Function

        ''' <summary>
        ''' Uses m_rectangle directly; a rectangle with a negative width or height contains no point
        ''' until it is normalized.
        ''' </summary>
        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            Return m_rectangle.Contains(point)
        End Function

        ''' <summary>
        ''' Cursors follow the layout from GetHandle. Opposite corners 1 and 8 share the NW-SE
        ''' cursor and 3 and 6 the NE-SW one; the top and bottom middles resize vertically and the
        ''' left and right middles horizontally. Any other number gives the default cursor.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim m_GRABBER_CURSOR As Cursor = Cursors.Default
            Select Case handleNumber
                Case 1
                    m_GRABBER_CURSOR = Cursors.SizeNWSE
                    Exit Select
                Case 2
                    m_GRABBER_CURSOR = Cursors.SizeNS
                    Exit Select
                Case 3
                    m_GRABBER_CURSOR = Cursors.SizeNESW
                    Exit Select
                Case 4
                    m_GRABBER_CURSOR = Cursors.SizeWE
                    Exit Select
                Case 5
                    m_GRABBER_CURSOR = Cursors.SizeWE
                    Exit Select
                Case 6
                    m_GRABBER_CURSOR = Cursors.SizeNESW
                    Exit Select

                Case 7
                    m_GRABBER_CURSOR = Cursors.SizeNS
                    Exit Select
                Case 8
                    m_GRABBER_CURSOR = Cursors.SizeNWSE
                    Exit Select
            End Select

            Return m_GRABBER_CURSOR
        End Function

        ''' <summary>
        ''' Moves the dragged handle's edges to the point while the opposite edges stay fixed and
        ''' the box keeps at least 10 px in each direction. It starts from the normalized Rectangle,
        ''' so even when Locked is not 1 and nothing moves, the final SetRectangle stores
        ''' m_rectangle in normalized form.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try

                ' hMargin limits horizontal edges and wMargin vertical ones; both are 10.
                Dim hMargin As Integer = 10
                Dim wMargin As Integer = 10
                Dim left As Integer = Me.Rectangle.Left, right As Integer = Me.Rectangle.Right
                Dim top As Integer = Me.Rectangle.Top, bottom As Integer = Me.Rectangle.Bottom
                If Locked = 1 Then
                    Select Case handleIndex
                        Case 1
                            ' Top-left corner: each axis is clamped on its own. Example: right =
                            ' 100, bottom = 80 and point (95, 30) give left = 90 and top = 30, a
                            ' box 10 px wide.
                            If point.X > right - hMargin Then
                                left = right - hMargin
                                top = point.Y
                                If point.Y > bottom - wMargin Then
                                    top = bottom - wMargin
                                End If
                            ElseIf point.Y > bottom - wMargin Then
                                top = bottom - wMargin
                                left = point.X
                                If point.X > right - hMargin Then
                                    left = right - hMargin
                                End If
                            Else
                                left = point.X
                                top = point.Y
                            End If
                            Exit Select
                        Case 2
                            ' The top edge follows the point but stops 10 px above the bottom.
                            top = IIf(point.Y < bottom - wMargin, point.Y, bottom - wMargin)
                            Exit Select
                        Case 3
                            ' Top-right corner. It uses <= and >= where handle 1 uses strict
                            ' comparisons, but the clamped results agree, because at the boundary
                            ' the point already equals the clamp value.
                            If point.X <= left + hMargin Then
                                right = left + hMargin
                                top = point.Y
                                If point.Y >= bottom - wMargin Then
                                    top = bottom - wMargin
                                End If
                            ElseIf point.Y >= bottom - wMargin Then
                                top = bottom - wMargin
                                right = point.X
                                If point.X <= left + hMargin Then
                                    right = left + hMargin
                                End If
                            Else
                                right = point.X
                                top = point.Y
                            End If
                            Exit Select
                        Case 4
                            left = IIf(point.X < right - hMargin, point.X, right - hMargin)
                            Exit Select
                        Case 5
                            right = IIf(point.X > left + hMargin, point.X, left + hMargin)
                            Exit Select
                        Case 6
                            ' Bottom-left corner, the mirror of handle 3, with the bottom kept at
                            ' least 10 px below the top.
                            If point.X >= right - hMargin Then
                                left = right - hMargin
                                bottom = point.Y
                                If point.Y <= top + wMargin Then
                                    bottom = top + wMargin
                                End If
                            ElseIf point.Y <= top + wMargin Then
                                bottom = top + wMargin
                                left = point.X
                                If point.X >= right - hMargin Then
                                    left = right - hMargin
                                End If
                            Else
                                left = point.X
                                bottom = point.Y
                            End If
                            Exit Select
                        Case 7
                            bottom = IIf(point.Y > top + wMargin, point.Y, top + wMargin)
                            Exit Select
                        Case 8
                            ' Bottom-right corner. Example: left = 10, top = 20 and point (15,
                            ' 100) give right = 20 and bottom = 100.
                            If point.X <= left + hMargin Then
                                right = left + hMargin
                                bottom = point.Y
                                If point.Y <= top + wMargin Then
                                    bottom = top + wMargin
                                End If
                            ElseIf point.Y <= top + wMargin Then
                                bottom = top + wMargin
                                right = point.X
                                If point.X <= left + hMargin Then
                                    right = left + hMargin
                                End If
                            Else
                                right = point.X
                                bottom = point.Y
                            End If
                            Exit Select
                    End Select
                End If
                ' Edges are turned back into a size here. Because the edges come from a normalized
                ' rectangle and the clamps only push apart, both differences stay non-negative.
                Me.SetRectangle(left, top, right - left, bottom - top)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19004", "", "")
            End Try
        End Sub

        ''' <summary>
        ''' Any overlap between selectRect and the raw rectangle counts, even a partial one.
        ''' </summary>
        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            Return selectRect.IntersectsWith(m_rectangle)
        End Function

        ''' <summary>
        ''' Returns the raw rectangle, not the normalized one that the Rectangle property gives.
        ''' </summary>
        Public Overrides Function RectObject() As System.Drawing.Rectangle
            Return m_rectangle
        End Function


        ''' <summary>
        ''' The alignment helpers below take an absolute coordinate despite their delta parameter
        ''' names, and they change nothing unless Locked equals 1.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                m_rectangle.Y = deltaY
            End If
        End Sub
        ''' <summary>
        ''' Aligns the bottom edge to deltaY; the first assignment is replaced at once. Example:
        ''' Height 30 and deltaY 200 give Y 170.
        ''' </summary>
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                m_rectangle.Y = deltaY
                m_rectangle.Y = deltaY - m_rectangle.Height
            End If
        End Sub
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                m_rectangle.X = deltaX

            End If
        End Sub
        ''' <summary>
        ''' Aligns the right edge: Width 50 and deltaX 300 give X 250.
        ''' </summary>
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                m_rectangle.X = deltaX - m_rectangle.Width
            End If
        End Sub
        Public Overrides Sub heightAlign(ByVal height As Integer)
            If Locked = 1 Then
                m_rectangle.Height = height

            End If
        End Sub

        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Locked = 1 Then
                m_rectangle.Width = width
            End If
        End Sub

        ''' <summary>
        ''' The parameters come height first, then width.
        ''' </summary>
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If
        End Sub
        ''' <summary>
        ''' The only positional method here that adds to the current position instead of replacing
        ''' it.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Locked = 1 Then
                m_rectangle.X += deltaX

                m_rectangle.Y += deltaY
            End If
        End Sub
        ''' <summary>
        ''' Places the hosted control inside the drawn outline, 2 px in from the top-left corner and
        ''' 3 px narrower and shorter than the box. With On Error Resume Next, a failing statement
        ''' is skipped and the next one still runs.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As Control)
            On Error Resume Next
            g.Width = Rectangle.Width - 3
            g.Height = Rectangle.Height - 3
            g.Location = New Point(Rectangle.X + 2, Rectangle.Y + 2)
        End Sub
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        ''' <summary>
        ''' Swaps coordinates so the width and height come out non-negative. Example: corners (50,
        ''' 40) and (10, 20) give X 10, Y 20, Width 40, Height 20. After a caught exception it
        ''' returns an empty Rectangle.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Try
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
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "19005", "", "")
            End Try
        End Function

        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function

        ''' <summary>
        ''' Turns a rectangle with a negative size into its positive equivalent. Example: X 50 with
        ''' Width -40 gives corners 50 and 10, which swap to X 10 with Width 40.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function


    End Class


End Namespace
