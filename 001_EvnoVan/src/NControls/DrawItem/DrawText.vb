' Draws and hit-tests a bordered text label on a design canvas, and keeps the label's settings in
' sync with a hosted mLabels control. The pixel box m_rectangle drives drawing, hit-testing and
' the eight resize handles; the FLeft/FTop/FWidth/FHeight values hold the same geometry in the
' units Pixel_CM returns. Draw copies the box into those values while the item is selected, and
' ControlProperty converts them back into the box before pushing text, font, alignment and border
' settings to the control. Geometry-changing methods only act when Locked equals 1.
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports CommonClass

Namespace NControls.DrawItem

    <Serializable()> _
     Partial Public Class DrawText
        Inherits DrawItemBase
        Implements ISerializable

        ''' <summary>
        ''' Pixel bounds of the label; drawing, hit-testing, handles and serialization all read this
        ''' field directly, so it stays the authoritative geometry between ControlProperty calls.
        ''' </summary>
        Private m_rectangle As Rectangle

#Region "-- Define --"
        '线型
        Enum LTypes
            ''' <summary>
            ''' Indexed by FLineType; Draw maps each value to the matching System.Drawing.Drawing2D
            ''' DashStyle, and values outside 0-4 leave the pen solid.
            ''' </summary>
            [Solid] = 0
            [Dash] = 1
            [Dot] = 2
            [DashDot] = 3
            [DashDotDot] = 4
        End Enum

        '水平对齐
        Enum LH
            ''' <summary>
            ''' Members are declared out of order, but Draw compares AlignH numerically: 0 gives
            ''' Near, 1 Center, 2 Far.
            ''' </summary>
            center = 1
            top = 0
            bottom = 2
        End Enum

        '垂直对齐
        Enum LV
            ''' <summary>
            ''' AlignV is cast to this enum in Draw and sets the StringFormat line alignment: 0
            ''' Near, 1 Center, 2 Far.
            ''' </summary>
            center = 1
            left = 0
            right = 2
        End Enum

#End Region

        ''' <summary>
        ''' While True, Draw returns at once and paints nothing for this item.
        ''' </summary>
        Public InEdit As Boolean = False


        ''' <summary>
        ''' Both the setter and the getter pass the box through GetNormalizedRectangle, so callers
        ''' always see a non-negative width and height even if m_rectangle was stored inverted.
        ''' </summary>
        <Browsable(False)> _
        <System.ComponentModel.DisplayName("位置")> _
        Property Rectangle() As Rectangle
            Set(ByVal value As Rectangle)
                m_rectangle = GetNormalizedRectangle(value)
            End Set

            Get
                Return GetNormalizedRectangle(m_rectangle)
            End Get
        End Property

        ''' <summary>
        ''' Position and size in the units Pixel_CM returns; ControlProperty converts them to pixels
        ''' with CM_Pixel at 96, and Draw writes them back from the box while selected.
        ''' </summary>
        Private _x As Double
        Private _y As Double
        Private _width As Double
        Private _height As Double
        Private _Name As String = ""
        ''' <summary>
        ''' Index into LTypes; only used when borders are shown.
        ''' </summary>
        Private _LineType As Integer
        ''' <summary>
        ''' Font text in the form "name,size with a two-character suffix[,Style=...]"; the default
        ''' parses to the face 宋体 at size 9.
        ''' </summary>
        Private _Fonts As String = "宋体,9pt"
        Private _StrText As String = ""
        ''' <summary>
        ''' Both alignments default to 1, which Draw treats as centered on each axis.
        ''' </summary>
        Private _AlignV As Integer = 1
        Private _AlignH As Integer = 1
        ''' <summary>
        ''' Stored as a Boolean but exposed through IsBorders with inverted integer encoding.
        ''' </summary>
        Private _IsBorders As Boolean = True

        ''' <summary>
        ''' ControlProperty overwrites this with ControlName each time it runs.
        ''' </summary>
        <Browsable(False)> _
     Property FName() As String
            Set(ByVal value As String)
                _Name = value
            End Set

            Get
                Return _Name
            End Get
        End Property

        ''' <summary>
        ''' Assigning this only changes the stored value; the pixel box is not updated until
        ''' ControlProperty runs.
        ''' </summary>
        <Category("位置")> _
        <DisplayName("左边距")> _
        Property FLeft() As Double
            Set(ByVal value As Double)
                _x = value
            End Set

            Get
                Return _x
            End Get
        End Property

        <Category("位置")> _
        <DisplayName("上边距")> _
     Property FTop() As Double
            Set(ByVal value As Double)
                _y = value
            End Set

            Get
                Return _y
            End Get
        End Property

        <Category("位置")> _
        <DisplayName("宽度")> _
        Property FWidth() As Double
            Set(ByVal value As Double)
                _width = value
            End Set

            Get
                Return _width
            End Get
        End Property

        <Category("位置")> _
        <DisplayName("高度")> _
        Property FHeight() As Double
            Set(ByVal value As Double)
                _height = value
            End Set

            Get
                Return _height
            End Get
        End Property

        ''' <summary>
        ''' When empty, Draw skips font parsing and text drawing completely.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("内容")> _
        Property StrText() As String
            Set(ByVal value As String)
                _StrText = value
            End Set

            Get
                Return _StrText
            End Get
        End Property

        ''' <summary>
        ''' Parsed in both ControlProperty and Draw by splitting on commas; a malformed value is
        ''' reset to the default in ControlProperty and replaced by 宋体 9 for a single paint in Draw.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("字体")> _
        <Editor(GetType(PropertyGridFontItem), GetType(UITypeEditor))> _
        Property FFont() As String
            Set(ByVal value As String)
                _Fonts = value
            End Set

            Get
                Return _Fonts
            End Get
        End Property

        ''' <summary>
        ''' Feeds the StringFormat line alignment in Draw and is the first digit of LabAlign in
        ''' ControlProperty.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("垂直对齐")> _
        <TypeConverter(GetType(PropertyGridAlginHItem))> _
        Property AlignV() As Integer
            Set(ByVal value As Integer)
                _AlignV = value
            End Set

            Get
                Return _AlignV
            End Get
        End Property

        ''' <summary>
        ''' Feeds the StringFormat horizontal alignment in Draw and is the second digit of LabAlign.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("水平对齐")> _
        <TypeConverter(GetType(PropertyGridAlginVItem))> _
        Property AlignH() As Integer
            Set(ByVal value As Integer)
                _AlignH = value
            End Set

            Get
                Return _AlignH
            End Get
        End Property

        ''' <summary>
        ''' Cast to LTypes in Draw to choose the border dash style.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("线型")> _
        <TypeConverter(GetType(PropertyGridLineTypeItem))> _
        Property FLineType() As Integer
            Set(ByVal value As Integer)
                _LineType = value
            End Set

            Get
                Return _LineType
            End Get
        End Property

        ''' <summary>
        ''' Uses 0 for borders on and 1 for off: setting 0 stores True, setting any other value
        ''' stores False, and the getter reverses that mapping.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("显示边框")> _
        <TypeConverter(GetType(PropertyGridBoolItem))> _
        Property IsBorders() As Integer
            Set(ByVal value As Integer)
                _IsBorders = IIf(value = 0, True, False)
            End Set

            Get
                Return IIf(_IsBorders, 0, 1)
            End Get
        End Property

        ''' <summary>
        ''' Fixed type name for every instance, independent of FName.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Label"
            End Get
        End Property

   
        ''' <summary>
        ''' The icon comes from the base class lookup by file name.
        ''' </summary>
        Public Overrides ReadOnly Property IconImage() As Image
            Get
                Return MyBase.GetIconImage("rectangle.png")
            End Get
        End Property

        ''' <summary>
        ''' Rebuilds the pixel box from the stored position values, checks the font text by building
        ''' and disposing a throwaway Font, then, when a control is passed, copies every display
        ''' setting onto it; any exception is logged and reported under code 27006.
        ''' </summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            Try
                ' Each value is converted with CM_Pixel at 96 and truncated to an integer pixel.
                m_rectangle.X = CInt(CM_Pixel(_x, 96))
                m_rectangle.Y = CInt(CM_Pixel(_y, 96))
                m_rectangle.Width = CInt(CM_Pixel(_width, 96))
                m_rectangle.Height = CInt(CM_Pixel(_height, 96))
                Me.FName = ControlName

                Dim font As Font
                Dim str() As String
                Try
                    ' A missing size part or a non-numeric size throws here, and the catch resets
                    ' _Fonts to the default so the parse further down works.
                    str = _Fonts.Split(",")
                    ' The size part drops its last two characters before conversion, so "9pt"
                    ' becomes "9" and a 9-point font is built.
                    font = New Font(str(0), CSng(Mid(str(1), 1, Len(str(1)) - 2)))
                    font.Dispose()
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString())
                    _Fonts = "宋体,9pt"
                End Try
                ' With no control passed, only the box, FName and font check are updated.
                If g Is Nothing Then
                    Return
                End If

                Dim gg As mLabels
                ' The passed control must be an mLabels; any other type makes this assignment
                ' throw into the outer catch.
                gg = g
                Dim Fonts() As String
                Fonts = _Fonts.Split(",")
                With gg
                    .FName = ControlName
                    .LabText = _StrText
                    .LabFont = New Font(Fonts(0), CSng(Mid(Fonts(1), 1, Len(Fonts(1)) - 2)))
                    ' Digits are joined as text, vertical first: AlignV 1 and AlignH 2 give "12".
                    .LabAlign = CStr(_AlignV) + CStr(_AlignH)
                    .LineType = _LineType
                    .IsLock = bNes(Locked)
                    .IsPrint = bNes(IsPrint)
                    .IsBorders = iNes(_IsBorders)
                End With

            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "27006", "", "")
            End Try
        End Sub

        ''' <summary>
        ''' Sets only the pixel box; the F* position values stay at zero until the item is drawn
        ''' while selected or they are assigned, and ControlProperty rebuilds the box from them.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        ''' <summary>
        ''' Paints, in order: a selection overlay when selected, a white fill, an optional dashed or
        ''' solid border, then the text laid out inside the box; errors are logged and reported
        ''' under code 27001.
        ''' </summary>
        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                If Me.InEdit Then
                    Return
                End If

                ' The measurement overlay is drawn only for a selected item whose FillColor is
                ' Transparent.
                If Me.Selected Then
                    If Me.FillColor = Color.Transparent Then
                        Using br As New SolidBrush(Color.FromArgb(60, Color.White))

                            Using p As New Pen(Color.Black)

                                p.DashStyle = Drawing2D.DashStyle.Dash
                                p.DashPattern = New Single() {3.0F, 3.0F}

                                ' Dashed guide lines run from the canvas's left and top edges to
                                ' the box's top-left corner.
                                g.DrawLine(p, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                                g.DrawLine(p, Rectangle.X, 0, Rectangle.X, Rectangle.Y)
                                Using f As Font = New Font("Verdana", 7)
                                Dim fHeight As Integer = f.Height
                                Dim point As Point
                                ' The size label sits above the box unless there is no room: with
                                ' a 12-pixel font height and Y = 5 it goes 2 pixels below the
                                ' bottom edge, otherwise 5 pixels above the font height over the
                                ' top.
                                If Rectangle.Y < fHeight Then
                                    point = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                                Else
                                    point = New Point(Rectangle.X + 2, Rectangle.Y - fHeight - 5)
                                End If
                                g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Pixel_CM(Rectangle.X, 96), Pixel_CM(Rectangle.Y, 96), Pixel_CM(Rectangle.Width, 96), Pixel_CM(Rectangle.Height, 96)), f, Brushes.Blue, point)
                                End Using

                                ' Copies the current pixel box back into the position values while
                                ' selected, so dragging the item updates the values
                                ' ControlProperty later reads.
                                Me._x = Pixel_CM(Me.Rectangle.X, 96)
                                Me._y = Pixel_CM(Me.Rectangle.Y, 96)
                                Me._width = Pixel_CM(Me.Rectangle.Width, 96)
                                Me._height = Pixel_CM(Me.Rectangle.Height, 96)


                                Using p2 As New Pen(Color.Black, 1)
                                    p2.DashStyle = Drawing2D.DashStyle.Dot
                                    ' An outer dotted frame 3 pixels outside the box on every
                                    ' side, then a second dotted frame on the box itself.
                                    g.DrawRectangle(p2, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                                    g.DrawRectangle(p2, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                                    p.Dispose()
                                    p2.Dispose()
                                End Using
                            End Using
                            br.Dispose()

                        End Using

                    End If
                End If

                ' The pen uses the base-class line color and width for the border.
                Using p As New Pen(LineColor, LineWidth)
                    ' The white fill is painted whether or not a selection overlay was drawn, so
                    ' the box area is always opaque.
                    g.FillRectangle(Brushes.White, GetNormalizedRectangle(m_rectangle))
                    ' IsBorders returns 0 when borders are on, so the border is drawn only in that
                    ' state.
                    If IsBorders = 0 Then
                        ' An integer outside the enum's range matches no case and the pen keeps
                        ' its default solid style.
                        Dim lt As LTypes = FLineType
                        Select Case lt
                            Case LTypes.Solid
                                p.DashStyle = Drawing2D.DashStyle.Solid
                            Case LTypes.Dash
                                p.DashStyle = Drawing2D.DashStyle.Dash
                            Case LTypes.Dot
                                p.DashStyle = Drawing2D.DashStyle.Dot
                            Case LTypes.DashDot
                                p.DashStyle = Drawing2D.DashStyle.DashDot
                            Case LTypes.DashDotDot
                                p.DashStyle = Drawing2D.DashStyle.DashDotDot
                        End Select
                        g.DrawRectangle(p, GetNormalizedRectangle(m_rectangle))
                    End If

                    ' Text drawing uses its own font parsing so a bad FFont value never stops the
                    ' fill and border from showing.
                    If Me.StrText <> "" Then
                        ' Created first so the catch always has an instance to dispose before
                        ' substituting the fallback.
                        Dim Font As New Font("宋体", 9)
                        Try
                            Dim str() As String = _Fonts.Split(",")
                            ' Same two-character suffix rule as ControlProperty: "12pt" yields 12.
                            Dim f As Single = CSng(Mid(str(1), 1, Len(str(1)) - 2))
                            Dim fs As FontStyle
                            ' Only one style is read from the third part; a missing part or an
                            ' unmatched value leaves the style at Regular, the FontStyle default.
                            If str.Length > 2 Then
                            Select Case str(2)
                                Case "Style=Bold"
                                    fs = FontStyle.Bold
                                Case "Style=Italic"
                                    fs = FontStyle.Italic
                                Case "Style=Regular"
                                    fs = FontStyle.Regular
                                Case "Style=Strikeout"
                                    fs = FontStyle.Strikeout
                                Case "Style=Underline"
                                    fs = FontStyle.Underline
                            End Select
                            End If

                            Font.Dispose()
                            ' The placeholder font is disposed before being replaced so only the
                            ' parsed font remains live.
                            Font = New Font(str(0), f, fs)
                        Catch ex As Exception
                            WriteErrorLogs(ex.ToString())
                            Font.Dispose()
                            ' On any parse or construction failure the text is still drawn in 宋体
                            ' at size 9.
                            Font = New Font("宋体", 9)
                        End Try

                        Dim sface As New StringFormat

                        ' Values other than 0, 1 or 2 match no case and leave the StringFormat
                        ' default of Near.
                        Select Case CType(AlignV, LV)
                            Case LV.left
                                sface.LineAlignment = StringAlignment.Near
                            Case LV.center
                                sface.LineAlignment = StringAlignment.Center
                            Case LV.right
                                sface.LineAlignment = StringAlignment.Far
                        End Select


                        ' Cases are compared as numbers, so the order of the LH declarations has
                        ' no effect.
                        Select Case CType(AlignH, LH)
                            Case 0
                                sface.Alignment = StringAlignment.Near
                            Case 1
                                sface.Alignment = StringAlignment.Center
                            Case 2
                                sface.Alignment = StringAlignment.Far
                        End Select
                        ' The text is laid out within the raw pixel box using both alignments.
                        g.DrawString(Me.StrText, Font, Brushes.Black, m_rectangle, sface)
                        Font.Dispose()
                        sface.Dispose()
                    End If
                End Using
            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "27001", "", "")
            End Try

        End Sub

        ''' <summary>
        ''' Stores the values as given without normalizing; MoveHandleTo relies on its own clamping
        ''' to keep the width and height positive.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        ''' <summary>
        ''' Handles are numbered 1 to 8; GetHandle, HitTest, GetHandleCursor and MoveHandleTo all
        ''' use the same numbering.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property

        ''' <summary>
        ''' Handles go clockwise by row: 1 top-left, 2 top-middle, 3 top-right, 4 middle-left, 5
        ''' middle-right, 6 bottom-left, 7 bottom-middle, 8 bottom-right, each pushed 2 pixels
        ''' outward from the edge it sits on; any other number returns the box's top-left corner.
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim size As Integer = 2

               
                ' Integer division gives the middle: a box at X = 10 with width 101 gives hcx =
                ' 60.
                Dim hcx As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim hcy As Integer = m_rectangle.Y + m_rectangle.Height \ 2

                Dim rx As Integer = m_rectangle.X + m_rectangle.Width
                Dim ry As Integer = m_rectangle.Y + m_rectangle.Height


                Dim x As Integer = m_rectangle.X
                Dim y As Integer = m_rectangle.Y

                ' For a box at (10, 20) sized 100 by 40, handle 5 is (112, 40) and handle 8 is
                ' (112, 62).
                Select Case handleNumber
                    Case 1
                        x = m_rectangle.X - size
                        y = m_rectangle.Y - size

                    Case 2
                        x = hcx
                        y = m_rectangle.Y - size

                    Case 3
                        x = rx + size
                        y = m_rectangle.Y - size

                    Case 4
                        x = m_rectangle.X - size
                        y = hcy

                    Case 5
                        x = rx + size
                        y = hcy

                    Case 6
                        x = m_rectangle.X - size
                        y = ry + size

                    Case 7
                        x = hcx
                        y = ry + size

                    Case 8
                        x = rx + size
                        y = ry + size

                End Select

                Return (New Point(x, y))
            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "27002", "", "")
            End Try

        End Function

        ''' <summary>
        ''' Returns a handle number 1-8 when a handle is hit, 0 for the body and -1 for a miss;
        ''' errors are logged under code 27003.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                If Me.Selected Then
                    ' Handles are only hit-tested while selected, and the lowest-numbered match
                    ' wins where handle areas overlap.
                    For i As Integer = 1 To HandleCount
                        If GetHandleRectangle(i).Contains(point) Then
                            Return i
                        End If
                    Next
                End If
                If PointInObject(point) Then
                    Return 0
                End If

                Return -1
            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "27003", "", "")
            End Try

        End Function

        ''' <summary>
        ''' Uses the raw pixel box, so the handle margins outside the box do not count as the body.
        ''' </summary>
        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            Return m_rectangle.Contains(point)
        End Function

        ''' <summary>
        ''' Each cursor matches the direction its handle resizes: corners diagonal, handles 2 and 7
        ''' vertical, handles 4 and 5 horizontal.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim cursor As Cursor = Cursors.[Default]

            Select Case handleNumber
                Case 1
                    cursor = Cursors.SizeNWSE
                Case 2
                    cursor = Cursors.SizeNS
                Case 3
                    cursor = Cursors.SizeNESW
                Case 4
                    cursor = Cursors.SizeWE
                Case 5
                    cursor = Cursors.SizeWE
                Case 6
                    cursor = Cursors.SizeNESW
                Case 7
                    cursor = Cursors.SizeNS
                Case 8
                    cursor = Cursors.SizeNWSE
                Case Else
                    cursor = Cursors.Default
            End Select

            Return cursor
        End Function

        ''' <summary>
        ''' Moves the edges that belong to the dragged handle to the pointer while keeping the box
        ''' at least 10 pixels wide and high, then stores the result; when Locked is not 1 the
        ''' current edges are stored unchanged.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try
                ' Minimum width and height in pixels that every case below enforces.
                Dim LenX As Integer = 10
                Dim LenY As Integer = 10
                ' The edges come from the normalized Rectangle, so left is never greater than
                ' right going into the clamps.
                Dim left As Integer = Rectangle.Left
                Dim right As Integer = Rectangle.Right
                Dim top As Integer = Rectangle.Top
                Dim bottom As Integer = Rectangle.Bottom
                If Me.Locked = 1 Then

                    Select Case handleIndex
                        Case 1
                            ' Corner handles clamp each axis on its own: dragging handle 1 past
                            ' the right edge pins left at right minus 10 while top still follows
                            ' the pointer, up to bottom minus 10.
                            If point.X > (right - LenX) Then

                                left = right - LenX
                                top = point.Y
                                If point.Y > (bottom - LenY) Then
                                    top = bottom - LenY
                                End If
                            ElseIf point.Y > (bottom - LenY) Then
                                top = bottom - LenY
                                left = point.X
                                If point.X > (right - LenX) Then
                                    left = right - LenX
                                End If
                            Else
                                left = point.X
                                top = point.Y
                            End If
                        ' Edge handles move one edge only and clamp it against the opposite edge.
                        Case 2
                            If point.Y < (bottom - LenY) Then
                                top = point.Y
                            Else
                                top = bottom - LenY
                            End If
                        Case 3
                            If point.X <= (left + LenX) Then
                                right = left + LenX
                                top = point.Y
                                If point.Y >= (bottom - LenY) Then
                                    top = bottom - LenY
                                End If
                            ElseIf point.Y >= (bottom - LenY) Then
                                top = bottom - LenY
                                right = point.X
                                If point.X <= (left + LenX) Then
                                    right = left + LenX
                                End If
                            Else
                                right = point.X
                                top = point.Y
                            End If
                        Case 4
                            ' With right = 100, dragging to X = 95 is not below 90, so left
                            ' becomes 90 and the width stays at 10.
                            If point.X < (right - LenX) Then
                                left = point.X
                            Else
                                left = right - LenX
                            End If
                        Case 5
                            If point.X > (left + LenX) Then
                                right = point.X
                            Else
                                right = left + LenX
                            End If

                        Case 6
                            If point.X >= (right - LenX) Then
                                left = right - LenX
                                bottom = point.Y
                                If point.Y <= (top + LenY) Then
                                    bottom = top + LenY
                                End If
                            ElseIf point.Y <= (top + LenY) Then
                                bottom = top + LenY
                                left = point.X
                                If point.X >= (right - LenX) Then
                                    left = right - LenX
                                End If
                            Else
                                left = point.X
                                bottom = point.Y
                            End If
                        Case 7
                            If point.Y > (top + LenY) Then
                                bottom = point.Y
                            Else
                                bottom = top + LenY
                            End If
                        Case 8
                            If point.X <= (left + LenX) Then
                                right = left + LenX
                                bottom = point.Y
                                If point.Y <= (top + LenY) Then
                                    bottom = top + LenY
                                End If
                            ElseIf point.Y <= (top + LenY) Then
                                bottom = top + LenY
                                right = point.X
                                If point.X <= (left + LenX) Then
                                    right = left + LenX
                                End If
                            Else
                                right = point.X
                                bottom = point.Y
                            End If
                    End Select

                End If
                ' Converts the four edges back into position and size; e.g. left 90, right 100,
                ' top 20, bottom 60 give a box of 10 by 40.
                SetRectangle(left, top, right - left, bottom - top)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "27004", "", "")
            End Try

        End Sub

        ''' <summary>
        ''' Tested against the raw pixel box, as used for rubber-band selection.
        ''' </summary>
        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            Return selectRect.IntersectsWith(m_rectangle)
        End Function

        ''' <summary>
        ''' Returns the stored box without normalization.
        ''' </summary>
        Public Overrides Function RectObject() As System.Drawing.Rectangle
            Return m_rectangle
        End Function

        ''' <summary>
        ''' Despite the parameter name, the value is an absolute top coordinate, applied only when
        ''' Locked is 1.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
            End If
        End Sub

        ''' <summary>
        ''' Places the bottom edge at deltaY; the first assignment is overwritten, so with deltaY
        ''' 200 and height 40 the box's Y becomes 160.
        ''' </summary>
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
                m_rectangle.Y = deltaY - m_rectangle.Height
            End If

        End Sub

        ''' <summary>
        ''' Sets the absolute left coordinate when Locked is 1.
        ''' </summary>
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X = deltaX
            End If

        End Sub

        ''' <summary>
        ''' Places the right edge at deltaX: with deltaX 300 and width 80, X becomes 220.
        ''' </summary>
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X = deltaX - m_rectangle.Width
            End If

        End Sub

        ''' <summary>
        ''' Alignment helpers set absolute sizes and, like the other geometry methods, do nothing
        ''' unless Locked is 1.
        ''' </summary>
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

        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If

        End Sub

        ''' <summary>
        ''' A true relative move, unlike the alignment helpers, and only when Locked is 1.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X += deltaX
                m_rectangle.Y += deltaY
            End If
        End Sub
        ''' <summary>
        ''' Sizes the hosted control 3 pixels smaller than the box and places it 2 pixels in from
        ''' the top-left corner so the drawn border stays visible around it.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As Control)
            ' Each assignment is attempted even if an earlier one raises.
            On Error Resume Next
            g.Width = Rectangle.Width - 3
            g.Height = Rectangle.Height - 3
            g.Location = New Point(Rectangle.X + 2, Rectangle.Y + 2)
        End Sub

        ''' <summary>
        ''' Rewrites the stored box so its width and height are non-negative.
        ''' </summary>
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        ''' <summary>
        ''' Builds a rectangle from two corners in any order by swapping coordinates; errors are
        ''' logged under code 27005.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Try
                ' Corners (50, 10) and (30, 40) swap on X only, giving X 30, Y 10, width 20,
                ' height 30.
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
                    WriteErrorLogs(ex.ToString())
                    MsgShow(ex, "27005", "", "")
                
            End Try

        End Function

        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function

        ''' <summary>
        ''' Treats the rectangle as two corners, so a box at X 50 with width -20 becomes X 30 with
        ''' width 20.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function

        ''' <summary>
        ''' Writes four values under fixed keys that the deserializing constructor reads back by the
        ''' same names; text, font, alignment, border and position values are not written.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            info.AddValue("Rectangle", m_rectangle)
            info.AddValue("PenWidth", LineWidth)
            info.AddValue("LineColor", LineColor)
            info.AddValue("FillColor", FillColor)
        End Sub

        ''' <summary>
        ''' Restores the four values written by GetObjectData; every other field keeps its declared
        ''' default.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New()
            m_rectangle = DirectCast(info.GetValue("Rectangle", GetType(Rectangle)), Rectangle)
            LineWidth = info.GetInt32("PenWidth")
            LineColor = DirectCast(info.GetValue("LineColor", GetType(Color)), Color)
            FillColor = DirectCast(info.GetValue("FillColor", GetType(Color)), Color)
        End Sub

    End Class

  
End Namespace
