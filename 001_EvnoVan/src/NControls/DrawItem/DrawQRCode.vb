' Implements a designer item that stands for a QR code on a layout surface. It keeps a pixel
' rectangle for drawing, hit testing and handle dragging, plus four Double values shown in the
' property grid that are converted to and from pixels by Fun.CM_Pixel and Fun.Pixel_CM with 96.
' ControlProperty pushes the grid values into the rectangle and copies the expression, lock and
' print flags onto a QRCode control. Draw copies the rectangle back into the grid values while the
' item is selected with a transparent fill. The setters and MoveHandleTo keep width equal to
' height, and most layout changes take effect only when Locked equals 1.
Option Strict Off
Imports CommonClass.ModCommon
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


Namespace NControls.DrawItem
    <Serializable()> _
    Public Class DrawQRCode : Inherits DrawItemBase

        ''' <summary>
        ''' Pixel-space bounds read by every drawing, hit-test, handle and alignment method; the
        ''' grid values reach it only through ControlProperty.
        ''' </summary>
        Dim m_rectangle As Rectangle

        ''' <summary>
        ''' Both the getter and the setter normalize, so a rectangle stored with a negative size
        ''' comes back with its corner moved and a positive width and height.
        ''' </summary>
        <DisplayName("位置"), Browsable(False)> _
        Public Overloads Property Rectangle() As Rectangle
            Get
                Return GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal Value As Rectangle)
                m_rectangle = GetNormalizedRectangle(Value)
            End Set
        End Property

        ''' <summary>
        ''' These four hold the grid values in the units used by Fun.CM_Pixel, not pixels, and they
        ''' lag behind m_rectangle until Draw runs on a selected item.
        ''' </summary>
        Private _x As Double
        Private _y As Double
        Private _width As Double
        Private _height As Double
        Private _Name As String = ""
        ''' <summary>
        ''' While True, Draw paints nothing and PointInObject and IntersectsWith return False, so
        ''' the item can neither be seen nor picked by point or selection box.
        ''' </summary>
        Public InEdit As Boolean = False


        <Browsable(False)> _
        Public Overloads Property FName() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        <Category("位置"), DisplayName("左边距")> _
        Public Overloads Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal value As Double)
                _x = value
            End Set
        End Property

        <Category("位置"), DisplayName("上边距")> _
        Public Overloads Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal value As Double)
                _y = value
            End Set
        End Property

        <Category("位置"), DisplayName("宽度")> _
        Public Overloads Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal value As Double)
                ' Setting the width also sets the height, and FHeight does the reverse, so
                ' whichever of the two was set last decides the square's size.
                _width = value
                _height = _width
            End Set
        End Property

        <Category("位置"), DisplayName("高度")> _
        Public Overloads Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal value As Double)
                _height = value
                _width = _height
            End Set
        End Property

        Private _FExpression As String = ""
        <DisplayName("表达式"), Category("杂项"), Editor(GetType(PropertyGridQRCodeExpItem), GetType(System.Drawing.Design.UITypeEditor))> Public Overloads Property FExpression() As String
            Get
                Return _FExpression
            End Get
            Set(ByVal Value As String)
                _FExpression = Value
            End Set
        End Property


        Public Overrides ReadOnly Property Name() As String
            Get
                Return "QRCode"
            End Get
        End Property

        ''' <summary>
        ''' Fills the pixel rectangle as given, without normalizing, and leaves the grid values at 0
        ''' until Draw or the property setters fill them.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        Public Overrides Sub ControlProperty(ByVal g As Control)
            Dim FQRSetpro As QRCode
            Try
                ' Rebuilds the pixel rectangle from the grid values, replacing any size or
                ' position reached by dragging since the last Draw sync.
                m_rectangle.X = (Fun.CM_Pixel(_x, 96))
                m_rectangle.Y = (Fun.CM_Pixel(_y, 96))
                m_rectangle.Width = (Fun.CM_Pixel(_width, 96))
                m_rectangle.Height = (Fun.CM_Pixel(_height, 96))


                ' The name is copied before the null check, so it is updated even when no control
                ' is passed.
                FName = ControlName
                If g Is Nothing Then Exit Sub
                ' Option Strict Off allows the implicit narrowing to QRCode; a control of any
                ' other type throws InvalidCastException, which the Catch below logs and shows.
                FQRSetpro = g
                With FQRSetpro
                    .FExpression = _FExpression
                    .IsLock = Fun.bNes(Locked)
                    .IsPrint = Fun.bNes(IsPrint)
                End With
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "CN00120")
            End Try
        End Sub

        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                ' An item being edited is not painted at all, not even its outline.
                If InEdit = True Then Exit Sub

                If Selected AndAlso FillColor = Color.Transparent Then
                    Using highlighter_brush As SolidBrush = New SolidBrush(Color.FromArgb(60, Color.White))
                        Using pen_ As Pen = New Pen(Color.Black)
                            pen_.DashStyle = Drawing2D.DashStyle.Dash
                            pen_.DashPattern = New Single() {3, 3}
                            ' Dashed guide lines run from the left edge of the surface to the
                            ' rectangle's top-left corner and from the top edge down to it.
                            g.DrawLine(pen_, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                            g.DrawLine(pen_, Rectangle.X, 0, Rectangle.X, Rectangle.Y)
                            Dim lblFont As Font = New Font("Verdana", 7)
                            Dim h As Integer = lblFont.Height
                            Dim loc As Point
                            ' Keeps the label on screen: if the label height h is 12 and Y is 5,
                            ' it goes below the box at Y + Height + 2; if Y is 100, it goes above
                            ' at (X + 2, 100 - 12 - 5 = 83).
                            If Rectangle.Y < h Then
                                loc = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                            Else
                                loc = New Point(Rectangle.X + 2, Rectangle.Y - h - 5)
                            End If
                            g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Rectangle.X, 96), Fun.Pixel_CM(Rectangle.Y, 96), Fun.Pixel_CM(Rectangle.Width, 96), Fun.Pixel_CM(Rectangle.Height, 96)), lblFont, Brushes.Blue, loc)
                            lblFont.Dispose()
                            ' Writes the pixel rectangle back into the grid values, so after a
                            ' drag the property grid shows the new position and size on the next
                            ' repaint of the selected item.
                            _x = Fun.Pixel_CM(Rectangle.X, 96)
                            _y = Fun.Pixel_CM(Rectangle.Y, 96)
                            _width = Fun.Pixel_CM(Rectangle.Width, 96)
                            _height = Fun.Pixel_CM(Rectangle.Height, 96)
                            Dim p As New Pen(Color.Black, 1)
                            p.DashStyle = Drawing2D.DashStyle.Dot
                            ' The outer dotted frame sits 3 pixels outside each edge, hence the
                            ' added 6 on width and height.
                            g.DrawRectangle(p, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                            g.DrawRectangle(p, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                            pen_.Dispose()
                            p.Dispose()
                        End Using
                        highlighter_brush.Dispose()
                    End Using
                End If
                ' The solid outline is drawn for every visible item, whether selected or not.
                Using pen_ As Pen = New Pen(Color.Black, 1)
                    g.DrawRectangle(pen_, GetNormalizedRectangle(m_rectangle))
                End Using
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27001")
            End Try
        End Sub

        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property

        ''' <summary>
        ''' Returns the centre point of a resize handle, pushed 2 pixels outward from the edge; for
        ''' a rectangle at (10,10) sized 40x40, handle 1 is (8,8), handle 2 is (30,8) and handle 8
        ''' is (52,52).
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim x As Integer
                Dim y As Integer
                Const HANDLE_SIZE As Integer = 2
                Dim centerX As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim centerY As Integer = m_rectangle.Y + m_rectangle.Height \ 2
                Dim xRight As Integer = m_rectangle.X + m_rectangle.Width
                Dim yBottom As Integer = m_rectangle.Y + m_rectangle.Height
                x = m_rectangle.X
                y = m_rectangle.Y

                ' Handles 1 to 3 run along the top edge from left to right, 4 and 5 sit at the
                ' middle of the left and right edges, and 6 to 8 run along the bottom; any other
                ' number returns the unshifted top-left corner.
                Select Case handleNumber
                    Case 1
                        x = m_rectangle.X - HANDLE_SIZE
                        y = m_rectangle.Y - HANDLE_SIZE
                    Case 2
                        x = centerX
                        y = m_rectangle.Y - HANDLE_SIZE
                    Case 3
                        x = xRight + HANDLE_SIZE
                        y = m_rectangle.Y - HANDLE_SIZE
                    Case 4
                        x = m_rectangle.X - HANDLE_SIZE
                        y = centerY
                    Case 5
                        x = xRight + HANDLE_SIZE
                        y = centerY
                    Case 6
                        x = m_rectangle.X - HANDLE_SIZE
                        y = yBottom + HANDLE_SIZE
                    Case 7
                        x = centerX
                        y = yBottom + HANDLE_SIZE
                    Case 8
                        x = xRight + HANDLE_SIZE
                        y = yBottom + HANDLE_SIZE
                End Select

                Return New Point(x, y)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27002")
            End Try

            ' Reached only after an exception; Nothing for a Point structure gives Point.Empty,
            ' that is (0,0).
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns a handle number from 1 to 8, 0 for the body or -1 for a miss, following the
        ''' convention of the other overrides of DrawItemBase.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                If Me.Selected = True Then
                    ' Handles are tested first, so a click on a handle that overlaps the body
                    ' reports the handle rather than 0.
                    For i As Integer = 1 To Me.HandleCount
                        If GetHandleRectangle(i).Contains(point) = True Then
                            Return i
                        End If
                    Next i
                End If

                If PointInObject(point) = True Then Return 0
                Return -1
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27003")
            End Try
            ' After a logged exception, Nothing for Integer makes the method return 0.
            Return Nothing
        End Function

        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            ' Exit Function leaves the Boolean result at its default, False.
            If InEdit = True Then Exit Function
            Return m_rectangle.Contains(point)
        End Function

        ''' <summary>
        ''' Corner handles get diagonal cursors that match their corner, 2 and 7 get vertical, 4 and
        ''' 5 get horizontal, and other numbers get the default cursor.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim CursorReturn As Cursor
            CursorReturn = Cursors.Default

            Select Case handleNumber
                Case 1
                    CursorReturn = Cursors.SizeNWSE
                Case 2
                    CursorReturn = Cursors.SizeNS
                Case 3
                    CursorReturn = Cursors.SizeNESW
                Case 4
                    CursorReturn = Cursors.SizeWE
                Case 5
                    CursorReturn = Cursors.SizeWE
                Case 6
                    CursorReturn = Cursors.SizeNESW
                Case 7
                    CursorReturn = Cursors.SizeNS
                Case 8
                    CursorReturn = Cursors.SizeNWSE
            End Select

            Return CursorReturn
        End Function

        ''' <summary>
        ''' Resizes from the dragged handle while holding the opposite edges where the branch sets
        ''' them, then squares the result from the final width.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try
                Dim wlimit As Integer
                Dim hlimit As Integer
                ' A side can never be dragged below 58 pixels; each branch clamps the moving edge
                ' to 58 from the fixed edge.
                wlimit = 58
                hlimit = 58
                Dim cleft As Integer = Rectangle.Left
                Dim cright As Integer = Rectangle.Right
                Dim ctop As Integer = Rectangle.Top
                Dim cbotton As Integer = Rectangle.Bottom

                ' When Locked is not 1 the handle logic is skipped, but the rectangle is still
                ' reset to a square of its current width.
                If Me.Locked <> 1 Then GoTo J
                Select Case handleIndex
                    ' Example with right and bottom at 200: a point at (50,60) passes neither
                    ' clamp, so left becomes 50 and top 60; the final width of 150 also sets the
                    ' height, putting the bottom at 210 rather than 200.
                    Case 1
                        If point.X > cright - wlimit Then
                            cleft = cright - wlimit
                            ctop = point.Y
                            If point.Y > cbotton - hlimit Then
                                ctop = cbotton - hlimit
                            End If
                        ElseIf point.Y > cbotton - hlimit Then
                            ctop = cbotton - hlimit
                            cleft = point.X
                            If point.X > cright - wlimit Then
                                cleft = cright - wlimit
                            End If
                        Else
                            cleft = point.X
                            ctop = point.Y
                        End If
                    Case 2
                        If point.Y < cbotton - hlimit Then
                            ctop = point.Y
                        Else
                            ctop = cbotton - hlimit
                        End If
                        ' The top and bottom handles set the size from the vertical span by moving
                        ' the right edge, so dragging vertically still keeps the item square.
                        cright = cleft + (cbotton - ctop)
                    Case 3
                        If point.X <= cleft + wlimit Then
                            cright = cleft + wlimit
                            ctop = point.Y
                            If point.Y < cbotton - hlimit Then
                            Else
                                ctop = cbotton - hlimit
                            End If
                        ElseIf point.Y >= cbotton - hlimit Then
                            ctop = cbotton - hlimit
                            cright = point.X
                            If point.X > cleft + wlimit Then
                            Else
                                cright = cleft + wlimit
                            End If
                        Else
                            cright = point.X
                            ctop = point.Y
                        End If
                    ' Example with left 100 and right 200: a point at X = 180 is not below 200 -
                    ' 58 = 142, so the left edge clamps to 142, giving a 58 by 58 square.
                    Case 4
                        If point.X < cright - wlimit Then
                            cleft = point.X
                        Else
                            cleft = cright - wlimit
                        End If
                    Case 5
                        If point.X > cleft + wlimit Then
                            cright = point.X
                        Else
                            cright = cleft + wlimit
                        End If
                    Case 6
                        If point.X >= cright - wlimit Then
                            cleft = cright - wlimit
                            cbotton = point.Y
                            If point.Y > ctop + hlimit Then
                            Else
                                cbotton = ctop + hlimit
                            End If
                        ElseIf point.Y <= ctop + hlimit Then
                            cbotton = ctop + hlimit
                            cleft = point.X
                            If point.X < cright - wlimit Then
                            Else
                                cleft = cright - wlimit
                            End If
                        Else
                            cleft = point.X
                            cbotton = point.Y
                        End If
                    Case 7
                        If point.Y > ctop + hlimit Then
                            cbotton = point.Y
                        Else
                            cbotton = ctop + hlimit
                        End If
                        cright = cleft + (cbotton - ctop)
                    Case 8
                        If point.X <= cleft + wlimit Then
                            cright = cleft + wlimit
                            cbotton = point.Y
                            If point.Y > ctop + hlimit Then
                            Else
                                cbotton = ctop + hlimit
                            End If
                        ElseIf point.Y <= ctop + hlimit Then
                            cbotton = ctop + hlimit
                            cright = point.X
                            If point.X > cleft + wlimit Then
                            Else
                                cright = cleft + wlimit
                            End If
                        Else
                            cright = point.X
                            cbotton = point.Y
                        End If
                    Case Else
                End Select
J:
                ' Height is passed as the width, so any bottom edge computed above is discarded
                ' and only top, left and right matter.
                SetRectangle(cleft, ctop, cright - cleft, cright - cleft)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27004")
            End Try
        End Sub

        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            If InEdit = True Then Exit Function
            Return selectRect.IntersectsWith(m_rectangle)
        End Function


        Public Overrides Function RectObject() As Rectangle
            Return m_rectangle
        End Function

        ''' <summary>
        ''' The argument is used as an absolute Y, not an offset; it places the top edge there.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.Y = deltaY
        End Sub

        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.Y = deltaY
            ' This overwrites the line above and puts the bottom edge at the given value.
            m_rectangle.Y = deltaY - m_rectangle.Height
        End Sub

        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.X = deltaX
        End Sub

        ''' <summary>
        ''' Aligns the right edge to the given X by subtracting the current width.
        ''' </summary>
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.X = deltaX - m_rectangle.Width
        End Sub

        ''' <summary>
        ''' Changes only the height, so the width stays as it was.
        ''' </summary>
        Public Overrides Sub heightAlign(ByVal height As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.Height = height
        End Sub

        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.Width = width
        End Sub

        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        ''' <summary>
        ''' Moves the item by the given offsets; like the alignment methods, it does nothing unless
        ''' Locked equals 1.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Me.Locked <> 1 Then Exit Sub
            m_rectangle.X += deltaX
            m_rectangle.Y += deltaY
        End Sub

        Public Overrides Sub ctrlMove(ByVal g As Control)
            ' Each failing statement is skipped, so a Nothing control or a rejected size leaves
            ' the remaining statements to run.
            On Error Resume Next
            ' Places the hosted control 2 pixels in from the top-left and 3 pixels smaller in each
            ' direction.
            g.Width = Rectangle.Width - 3
            g.Height = Rectangle.Height - 3
            g.Location = New Point(Rectangle.X + 2, Rectangle.Y + 2)
        End Sub

        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        ''' <summary>
        ''' Swaps the coordinates so that the first corner is the top-left one; for (50,40,10,20)
        ''' the result is (10,20) sized 40x20.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Try
                Dim temp As Integer
                If x2 < x1 Then temp = x2 : x2 = x1 : x1 = temp
                If y2 < y1 Then temp = y2 : y2 = y1 : y1 = temp
                Return New Rectangle(x1, y1, (x2 - x1), (y2 - y1))
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27005")
            End Try
            Return Nothing
        End Function

        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function

        ''' <summary>
        ''' Converts the rectangle to two corners first, so (100,100) sized -30x-20 becomes (70,80)
        ''' sized 30x20.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function

    End Class

End Namespace
