' Defines a designer item that draws a rectangular grid box on a canvas, keeping its pixel bounds
' in m_rectangle and exposing centimetre position values to a property grid. Draw paints the
' border and fill, and while the item is selected with a transparent fill it also draws guide
' lines, a size label and dotted frames, and copies the converted centimetre values into the
' position fields. The designer finds what is under the mouse through HitTest, which checks the
' eight handles placed by GetHandle before the body. Resizing goes through MoveHandleTo and moving
' or aligning through Move and the edge and size setters, and these change the bounds only while
' Locked equals 1. The GetNormalizedRectangle overloads turn any pair of corners into a rectangle
' with non-negative width and height, and the Rectangle property and Normalize rely on them.
Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem
    <Serializable()> _
    Public Class DrawGrid
        Inherits DrawItemBase

        ''' <summary>
        ''' Bounds in pixels; this is the only geometry the drawing, hit testing and resizing code
        ''' reads.
        ''' </summary>
        Dim m_rectangle As Rectangle
        ''' <summary>
        ''' Centimetre copies of the bounds, rewritten by Draw from m_rectangle while the item is
        ''' selected; setting them through FLeft and the other position properties does not move the
        ''' drawn box.
        ''' </summary>
        Dim _x As Double
        Dim _y As Double
        Dim _width As Double
        Dim _height As Double
        Dim _Name As String = ""
        Dim _LineColor As Color = Color.Black

        Dim cos As Integer
        Dim row As Integer
        ''' <summary>
        ''' While True, PointInObject and IntersectsWith report no contact, so the body can be
        ''' neither clicked nor rubber-band selected, though handles of a selected item still
        ''' respond in HitTest.
        ''' </summary>
        Public InEdit As Boolean = False

        <Browsable(False)> _
        <DisplayName("位置")> _
        Public Property Rectangle() As Rectangle
            Get

                ' Both accessors normalize, so callers always see a non-negative width and height
                ' even when m_rectangle holds a flipped rectangle set through the constructor or
                ' SetRectangle.
                Return GetNormalizedRectangle(m_rectangle)

            End Get
            Set(ByVal Value As Rectangle)
                ' Writes the incoming rectangle to the trace listeners before it is normalized.
                Trace.Write(Value)
                m_rectangle = GetNormalizedRectangle(Value)
            End Set
        End Property

        <Browsable(False)> _
        Public Property FName() As String


            Get
                Return _Name
            End Get
            Set(ByVal Value As String)

                _Name = Value
            End Set
        End Property

        <DisplayName("左边距")><Category("位置")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal Value As Double)
                _x = Value
            End Set
        End Property

        <DisplayName("上边距")><Category("位置")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal Value As Double)
                _y = Value
            End Set
        End Property

        <DisplayName("宽度")><Category("位置")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal Value As Double)
                _width = Value
            End Set
        End Property

        <DisplayName("高度")><Category("位置")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal Value As Double)
                _height = Value
            End Set
        End Property


        ''' <summary>
        ''' Stored only; the drawing code here does not read FCos or FRow.
        ''' </summary>
        <DisplayName("行数"), Category("")> _
        Public Property FCos() As Integer
            Get
                Return cos
            End Get
            Set(ByVal value As Integer)
                cos = value
            End Set
        End Property

        <DisplayName("列数"), Category("")> _
          Public Property FRow() As Integer
            Get
                Return row
            End Get
            Set(ByVal value As Integer)
                row = value
            End Set
        End Property


        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Grid"
            End Get
        End Property

        Public Overrides ReadOnly Property IconImage() As Image
            Get
                ' Uses the same icon file as the plain rectangle item.
                Return GetIconImage("rectangle.png")
            End Get
        End Property

        ''' <summary>
        ''' Stores the bounds as given without normalizing, so a negative width or height stays
        ''' until Normalize, the Rectangle setter or a resize rewrites it.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)

            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        Public Overrides Sub Draw(ByVal g As Graphics)

            Try
                ' The extra selection visuals appear only for a transparent fill; with any other
                ' fill a selected item is drawn like an unselected one.
                If Selected = True Then
                    If Me.FillColor = Color.Transparent Then
                        Using bru As New SolidBrush(Color.FromArgb(60, Color.White))
                            Using pen As New Pen(Color.Black)
                                pen.DashStyle = Drawing2D.DashStyle.Dash
                                pen.DashPattern = New Single() {3.0F, 3.0F}

                                ' Dashed guides run from the canvas's left and top edges to the
                                ' top-left corner, showing the offsets the label reports.
                                g.DrawLine(pen, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)

                                g.DrawLine(pen, Rectangle.X, 0, Rectangle.X, Rectangle.Y)

                                Dim font As Font = New Font("Verdana", 7)
                                Dim fontHei As Integer = font.Height
                                Dim pt As Point
                                ' The label sits above the box unless the box is closer to the top
                                ' than one font height, in which case it goes 2 pixels below the
                                ' bottom edge, so it stays on the canvas.
                                If Rectangle.Y < fontHei Then
                                    pt = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                                Else
                                    pt = New Point(Rectangle.X + 2, Rectangle.Y - fontHei - 2)
                                End If

                                ' Pixel values are converted at 96 dots per inch by Fun.Pixel_CM
                                ' for display.
                                g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Rectangle.X, 96), Fun.Pixel_CM(Rectangle.Y, 96), Fun.Pixel_CM(Rectangle.Width, 96), Fun.Pixel_CM(Rectangle.Height, 96)), font, Brushes.Blue, pt)

                                ' Refreshes the property-grid position values from the current
                                ' pixel bounds on every selected repaint.
                                _x = Fun.Pixel_CM(Rectangle.X, 96)
                                _y = Fun.Pixel_CM(Rectangle.Y, 96)
                                _width = Fun.Pixel_CM(Rectangle.Width, 96)
                                _height = Fun.Pixel_CM(Rectangle.Height, 96)

                                Dim dpen As Pen = New Pen(Color.Black, 1)
                                dpen.DashStyle = Drawing2D.DashStyle.Dot
                                ' Outer dotted frame sits 3 pixels outside the bounds on every
                                ' side, hence the offset of 3 and the size increase of 6.
                                g.DrawRectangle(dpen, Rectangle.X - 3, Rectangle.Y - 3, Rectangle.Width + 6, Rectangle.Height + 6)
                                g.DrawRectangle(dpen, Rectangle.X, Rectangle.Y, Rectangle.Width, Rectangle.Height)

                                pen.Dispose()
                                dpen.Dispose()
                                font.Dispose()
                            End Using
                            bru.Dispose()
                        End Using
                    End If
                End If
                ' Border and fill are drawn for every item, selected or not, using the normalized
                ' bounds.
                Dim p As New Pen(Color.Black, 1)
                g.DrawRectangle(p, GetNormalizedRectangle(m_rectangle))
                p.Dispose()
                Using fillBrush As New SolidBrush(Me.FillColor)
                    g.FillRectangle(fillBrush, GetNormalizedRectangle(m_rectangle))
                End Using
            Catch ex As Exception
                ' Errors are logged and reported with the code 25001 instead of being thrown to
                ' the painting caller.
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "25001", "", "")
            End Try


        End Sub

        ''' <summary>
        ''' Writes the bounds unchecked, so the caller must pass a width and height that are already
        ''' non-negative or accept a flipped rectangle.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, _
                ByVal y As Integer, ByVal width As Integer, _
                ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        ''' <summary>
        ''' Eight handles: four corners and the midpoints of the four sides.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property

        ''' <summary>
        ''' Handle 1 is top-left, 2 top-middle, 3 top-right, 4 middle-left, 5 middle-right, 6
        ''' bottom-left, 7 bottom-middle and 8 bottom-right; corner and side handles sit 2 pixels
        ''' outside the bounds. For bounds (10, 20, 100, 50), hx is 60, hy is 45 and handle 3 is at
        ''' (112, 18).
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim size As Integer = 2
                Dim hx As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim hy As Integer = m_rectangle.Y + m_rectangle.Height \ 2
                Dim x1 As Integer = m_rectangle.X + m_rectangle.Width
                Dim y1 As Integer = m_rectangle.Y + m_rectangle.Height
                Dim x0 As Integer = m_rectangle.X
                Dim y0 As Integer = m_rectangle.Y
                ' A number outside 1 to 8 matches no case and returns the unshifted top-left
                ' corner; after a caught error the function returns an empty point.
                Select Case handleNumber
                    Case 1
                        x0 = m_rectangle.X - size
                        y0 = m_rectangle.Y - size
                    Case 2
                        x0 = hx
                        y0 = m_rectangle.Y - size
                    Case 3
                        x0 = x1 + size
                        y0 = m_rectangle.Y - size
                    Case 4
                        x0 = m_rectangle.X - size
                        y0 = hy
                    Case 5
                        x0 = x1 + size
                        y0 = hy
                    Case 6
                        x0 = m_rectangle.X - size
                        y0 = y1 + size
                    Case 7
                        x0 = hx
                        y0 = y1 + size
                    Case 8
                        x0 = x1 + size
                        y0 = y1 + size
                End Select
                Return New Point(x0, y0)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "25002", "", "")
            End Try
        End Function

        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                ' Handles are tested first and only for a selected item, so a click on a handle
                ' wins over the body; the result is the handle number, 0 for the body or -1 for a
                ' miss.
                If Selected Then
                    For i As Integer = 1 To HandleCount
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
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "25003", "", "")
            End Try
        End Function


        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            If InEdit = False Then
                Return m_rectangle.Contains(point)
            Else
                Return False
            End If
        End Function


        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim handleCursor As Cursor = Cursors.Default
            ' Cursor directions match the positions from GetHandle: corners use diagonal cursors
            ' and side midpoints use straight ones, and any other number gets the default cursor.
            Select Case handleNumber
                Case 1
                    handleCursor = Cursors.SizeNWSE
                Case 2
                    handleCursor = Cursors.SizeNS
                Case 3
                    handleCursor = Cursors.SizeNESW
                Case 4
                    handleCursor = Cursors.SizeWE
                Case 5
                    handleCursor = Cursors.SizeWE
                Case 6
                    handleCursor = Cursors.SizeNESW
                Case 7
                    handleCursor = Cursors.SizeNS
                Case 8
                    handleCursor = Cursors.SizeNWSE
            End Select
            Return handleCursor
        End Function


        ''' <summary>
        ''' Moves the edges that belong to the dragged handle and clamps them so the box never
        ''' becomes smaller than 10 by 10 pixels.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)

            Try
                Dim min_width As Integer = 10
                Dim min_height As Integer = 10
                ' Names stand for edges: ox is left, sx is right, sy is top and oy is bottom, all
                ' read from the normalized bounds.
                Dim ox As Integer = Rectangle.Left
                Dim sx As Integer = Rectangle.Right
                Dim sy As Integer = Rectangle.Top
                Dim oy As Integer = Rectangle.Bottom

                ' When Locked is not 1 the edges stay as read, and the final SetRectangle only
                ' writes back the normalized bounds.
                If Locked = 1 Then

                    Select Case handleIndex
                        Case 1
                            ' Top-left handle: if the pointer passes within 10 pixels of the right
                            ' edge, the left edge stops there. For left 0, right 100, top 0 and
                            ' bottom 50, dragging to (95, 10) gives left 90 and top 10, so bounds
                            ' (90, 10, 10, 40).
                            If point.X > sx - min_width Then
                                ox = sx - min_width
                                sy = point.Y
                                If point.Y > oy - min_height Then
                                    sy = oy - min_height
                                End If
                            Else
                                If point.Y > oy - min_height Then
                                    sy = oy - min_height
                                    ox = point.X
                                    If point.X > sx - min_width Then
                                        ox = sx - min_width
                                    End If
                                Else
                                    ox = point.X
                                    sy = point.Y
                                End If
                            End If
                        Case 2
                            ' Top-middle handle moves only the top edge, stopping 10 pixels above
                            ' the bottom.
                            If point.Y >= oy - min_height Then
                                sy = oy - min_height
                            Else
                                sy = point.Y
                            End If
                        Case 3
                            ' Top-right handle mirrors the top-left case: the right edge stays at
                            ' least 10 pixels right of the left edge and the top at least 10 above
                            ' the bottom.
                            If point.X <= ox + min_width Then
                                sx = ox + min_width
                                sy = point.Y
                                If point.Y >= oy - min_height Then
                                    sy = oy - min_height
                                End If
                            Else
                                If point.Y >= oy - min_height Then
                                    sy = oy - min_height
                                    sx = point.X
                                    If point.X <= ox + min_width Then
                                        sx = ox + min_width
                                    End If
                                Else
                                    sx = point.X
                                    sy = point.Y
                                End If
                            End If
                        Case 4
                            ' Left and right middle handles move one vertical edge each and keep
                            ' the width at least 10.
                            If point.X >= sx - min_width Then
                                ox = sx - min_width
                            Else
                                ox = point.X
                            End If
                        Case 5
                            If point.X <= ox + min_width Then
                                sx = ox + min_width
                            Else
                                sx = point.X
                            End If
                        Case 6
                            ' Bottom-left handle keeps the left edge at least 10 pixels left of
                            ' the right edge and the bottom at least 10 below the top.
                            If point.X >= sx - min_width Then
                                ox = sx - min_width
                                oy = point.Y
                                If point.Y <= sy + min_height Then
                                    oy = sy + min_height
                                End If
                            Else
                                If point.Y <= sy + min_height Then
                                    oy = sy + min_height
                                    ox = point.X
                                    If point.X >= sx - min_width Then
                                        ox = sx - min_width
                                    End If
                                Else
                                    ox = point.X
                                    oy = point.Y
                                End If
                            End If
                        Case 7
                            ' Bottom-middle handle moves only the bottom edge, stopping 10 pixels
                            ' below the top.
                            If point.Y <= sy + min_height Then
                                oy = sy + min_height
                            Else
                                oy = point.Y
                            End If
                        Case 8
                            ' Bottom-right handle keeps both the width and the height at least 10,
                            ' moving the right and bottom edges.
                            If point.X <= ox + min_width Then
                                sx = ox + min_width
                                oy = point.Y
                                If point.Y <= sy + min_height Then
                                    oy = sy + min_height
                                End If
                            Else
                                If point.Y <= sy + min_height Then
                                    oy = sy + min_height
                                    sx = point.X
                                    If point.X <= ox + min_width Then
                                        sx = ox + min_width
                                    End If
                                Else
                                    sx = point.X
                                    oy = point.Y
                                End If
                            End If
                    End Select
                End If


                ' Rebuilds the bounds from the four edges; the clamping above guarantees both
                ' differences are at least 10 whenever a handle was moved.
                Me.SetRectangle(ox, sy, sx - ox, oy - sy)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "25004", "", "")
            End Try
        End Sub

        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            If InEdit = False Then
                ' Rubber-band selection tests the raw stored bounds, not the normalized ones.
                Return selectRect.IntersectsWith(m_rectangle)
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Shifts by a relative amount, unlike the edge setters below, which place an edge at an
        ''' absolute coordinate.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Locked = 1 Then
                m_rectangle.X += deltaX
                m_rectangle.Y += deltaY
            End If

        End Sub

        Public Overrides Function RectObject() As Rectangle
            Return m_rectangle

        End Function

        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                m_rectangle.Y = deltaY
            End If


        End Sub

        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                ' Places the bottom edge at the given coordinate: with deltaY 200 and height 50, Y
                ' becomes 150.
                m_rectangle.Y = deltaY - m_rectangle.Height
            End If
        End Sub

        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                m_rectangle.X = deltaX
            End If

        End Sub

        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                ' Places the right edge at the given coordinate by subtracting the width from it.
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
        ''' Arguments come in the order height then width.
        ''' </summary>
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If
        End Sub
        ''' <summary>
        ''' Rewrites the stored bounds so later raw reads of m_rectangle see a non-negative width
        ''' and height.
        ''' </summary>
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, _
                ByVal y1 As Integer, ByVal x2 As Integer, _
                ByVal y2 As Integer) As Rectangle
            Try
                ' Swaps coordinates so the first corner is the smaller one: (50, 40, 10, 20)
                ' becomes a rectangle at (10, 20) with size (40, 20). After a caught error the
                ' function returns an empty rectangle.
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
                MsgShow(ex, "25005", "", "")
            End Try
        End Function

        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, _
                ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function

        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            ' Turns the rectangle into opposite corners first: (100, 100) with size (-30, -20)
            ' gives corners (100, 100) and (70, 80), which become (70, 80, 30, 20).
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function

    End Class
End Namespace
