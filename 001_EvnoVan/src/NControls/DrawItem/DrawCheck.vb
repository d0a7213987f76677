' Draws and edits a check-box item: a bordered rectangle that shows a check mark when its default
' state is set. The item keeps its bounds twice. One copy is an integer rectangle used for
' drawing, hit testing and handle dragging; the other is a set of Double position fields shown in
' the property grid. ControlProperty copies the Double fields into the rectangle, and Draw copies
' the rectangle back into them each time the item is drawn selected with a transparent fill. Mouse
' editing goes through HitTest, which returns a handle 1 to 8, 0 for move or -1, and then
' MoveHandleTo or Move; those and the alignment methods change the rectangle only when Locked
' equals 1.
#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization
Imports System.Drawing.Printing
Imports EvnoVan.CommonClass.ModCommon
#End Region

Namespace NControls.DrawItem
    <Serializable()> _
    Partial Public Class DrawCheck
        Inherits DrawItemBase
        Implements ISerializable

#Region "Fields"
        ''' <summary>
        ''' Integer bounds used for all drawing and hit tests. The constructors and SetRectangle
        ''' store width and height as given, so they may be negative until Normalize or the
        ''' Rectangle setter runs.
        ''' </summary>
        Private m_rectangle As Rectangle
        Private _Name As String = ""
        ''' <summary>
        ''' Property-grid copy of the bounds. ControlProperty turns it into m_rectangle through
        ''' Fun.CM_Pixel with 96, and Draw refreshes it from m_rectangle through Fun.Pixel_CM with
        ''' 96.
        ''' </summary>
        Private _x, _y, _width, _height As Double
        Private _CheckGroup As String = ""
        ''' <summary>
        ''' True means the item starts checked. The signStyle property exposes it inverted as 0 or
        ''' 1.
        ''' </summary>
        Private StyleChoose As Boolean = False
        ''' <summary>
        ''' While True, Draw paints nothing, HandleCount is 0, Move is ignored and IntersectsWith
        ''' yields False, so the item cannot be grabbed or selected.
        ''' </summary>
        Public InEdit As Boolean = False
        Private _PrintBorder As Boolean = False
#End Region

#Region "Properties"
        ''' <summary>
        ''' The getter returns a normalized copy without changing the stored field. The setter
        ''' stores the normalized value, so a rectangle built from a drag to the upper left still
        ''' gets positive size.
        ''' </summary>
        <DisplayName("位置"), Browsable(False)> _
        Public Overloads Property Rectangle() As Rectangle
            Get
                Return GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal Value As Rectangle)
                Trace.Write(Value)
                Me.m_rectangle = GetNormalizedRectangle(Value)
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
        <DisplayName("左边距"), Category("位置")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal Value As Double)
                _x = Value
            End Set
        End Property
        <DisplayName("上边距"), Category("位置")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal Value As Double)
                _y = Value
            End Set
        End Property
        <DisplayName("宽度"), Category("位置")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal Value As Double)
                _width = Value
            End Set
        End Property
        <DisplayName("高度"), Category("位置")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal Value As Double)
                _height = Value
            End Set
        End Property
        <System.ComponentModel.TypeConverterAttribute(GetType(PropertyGridBoolItem)), Category("显示"), DisplayName("默认状态")> _
        Public Property signStyle() As Integer
            Get
                ' Mapping is inverted: StyleChoose True reads as 0 and False as 1. Draw paints the
                ' check mark only when this returns 0.
                Return IIf(StyleChoose = True, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                ' Any value other than 0, for example 1 or 2, clears StyleChoose.
                StyleChoose = IIf(Value = 0, True, False)
            End Set
        End Property

        <System.ComponentModel.TypeConverterAttribute(GetType(PropertyGridBoolItem)), Category("杂项"), DisplayName("打印边框")> _
        Public Property IsPrintBorder() As Integer
            Get
                ' Same inverted encoding as signStyle: a set _PrintBorder reads as 0.
                Return IIf(_PrintBorder = True, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _PrintBorder = IIf(Value = 0, True, False)
            End Set
        End Property

        <Category("杂项"), DisplayName("分组")> _
        Public Property CheckGroup() As String
            Get
                Return _CheckGroup
            End Get
            Set(ByVal Value As String)
                _CheckGroup = Value
            End Set
        End Property
        ''' <summary>
        ''' Fixed type name for every instance. The user-visible name is held separately in FName.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String '//Get the name of this object
            Get
                Return "Check"
            End Get
        End Property
        Public Overrides ReadOnly Property IconImage() As System.Drawing.Image
            Get
                Return GetIconImage("rectangle.png")
            End Get
        End Property
        ''' <summary>
        ''' Pushes the grid values onto the item and then onto its hosted control. The rectangle is
        ''' rebuilt from the Double fields first, so a grid edit takes effect even when g is
        ''' Nothing.
        ''' </summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            Try
                m_rectangle.X = CInt(Fun.CM_Pixel(_x, 96))
                m_rectangle.Y = CInt(Fun.CM_Pixel(_y, 96))
                m_rectangle.Width = CInt(Fun.CM_Pixel(_width, 96))
                m_rectangle.Height = CInt(Fun.CM_Pixel(_height, 96))
                Me.FName = Me.ControlName
                If g Is Nothing Then Exit Sub
                ' g must be a myCheck. Any other control throws an invalid cast, which the Catch
                ' logs and reports with code 16006.
                Dim lb_ As myCheck = CType(g, myCheck)
                With lb_
                    ' Passes the raw Boolean, not the inverted integer from signStyle.
                    .signStyle = StyleChoose
                    .FName = Me.ControlName
                    ' Surrounding spaces are trimmed, so " A " and "A" give the hosted control the
                    ' same group.
                    .CheckGroup = Trim(_CheckGroup)
                    .IsLock = Fun.bNes(Locked)
                    .IsPrint = Fun.bNes(IsPrint)
                    .IsPrintBorder = Fun.bNes(IsPrintBorder)
                End With
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16006", "", "")
            End Try
        End Sub

#End Region

#Region "Methods"
        '//Use this constructor for newly created objects
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            MyBase.New()
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        '//Renders the item on a Graphics object
        '//Always render the object even if is outside the visible area
        Public Overrides Sub Draw(ByVal g As Graphics)
            ' All painting is skipped while InEdit is True. Errors are logged and reported with
            ' code 16001 instead of being thrown to the caller.
            Try
                '//Draw the rectangle according to the specified pen width
                If Not InEdit Then
                    If Me.Selected Then
                        '//Draw Tracker
                        If Me.FillColor = Color.Transparent Then
                            Using br As New SolidBrush(Color.FromArgb(60, Color.White)) '//When Selected 
                                Using p As New Pen(Color.Black)
                                    p.DashStyle = Drawing2D.DashStyle.Dash
                                    p.DashPattern = New Single() {3, 3}
                                    ' Dashed guide lines run from the left edge (x = 0) and the
                                    ' top edge (y = 0) of the surface to the item's top-left
                                    ' corner.
                                    g.DrawLine(p, 0, Me.Rectangle.Y, Me.Rectangle.X, Me.Rectangle.Y)
                                    g.DrawLine(p, Me.Rectangle.X, 0, Me.Rectangle.X, Me.Rectangle.Y)
                                    Dim h As Integer
                                    Dim fn As Font = New Font("Verdana", 7)
                                    h = fn.Height
                                    Dim Pts As Point
                                    ' The label goes above the box unless there is no room for one
                                    ' line of the 7-point font. If the font height were 12 and Y
                                    ' were 8, the label would go at (X, Y + Height + 2), just
                                    ' below the box; with Y = 40 it would go at (X + 2, 40 - 12 -
                                    ' 5).
                                    If Me.Rectangle.Y < h Then
                                        Pts = New Point(Me.Rectangle.X, Me.Rectangle.Y + Me.Rectangle.Height + 2)
                                    Else
                                        Pts = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y - h - 5)
                                    End If
                                    g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Me.Rectangle.X, 96), Fun.Pixel_CM(Me.Rectangle.Y, 96), Fun.Pixel_CM(Me.Rectangle.Width, 96), Fun.Pixel_CM(Me.Rectangle.Height, 96)), fn, Brushes.Blue, Pts)
                                    fn.Dispose()
                                    ' The Double fields are resynced from the pixel rectangle
                                    ' here, so drags and moves reach the property grid only when
                                    ' the selected item is redrawn.
                                    _x = Fun.Pixel_CM(Me.Rectangle.X, 96)
                                    _y = Fun.Pixel_CM(Me.Rectangle.Y, 96)
                                    _width = Fun.Pixel_CM(Me.Rectangle.Width, 96)
                                    _height = Fun.Pixel_CM(Me.Rectangle.Height, 96)
                                    Dim p1 As New Pen(Color.Black, 1)
                                    p1.DashStyle = Drawing2D.DashStyle.Dot
                                    ' The outer dotted frame sits 3 pixels outside the box on
                                    ' every side, hence X - 3 and Width + 6.
                                    g.DrawRectangle(p1, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                                    g.DrawRectangle(p1, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                                    p.Dispose()
                                    p1.Dispose()
                                End Using
                                br.Dispose()
                            End Using
                        End If
                    End If
                    Using p As New Pen(Me.LineColor, Me.LineWidth)
                        g.DrawRectangle(p, GetNormalizedRectangle(m_rectangle))
                        ' signStyle 0 means checked, so a check glyph is centred in the box with
                        ' both alignments set to Center.
                        If Me.signStyle = 0 Then '//勾
                            Dim fn As Font = New Font("宋体", 9)
                            Dim sf As StringFormat = New StringFormat
                            sf.Alignment = StringAlignment.Center
                            sf.LineAlignment = StringAlignment.Center
                            g.DrawString("√", fn, Brushes.Black, m_rectangle, sf)
                            fn.Dispose()
                            sf.Dispose()
                        End If
                        p.Dispose()
                    End Using
                End If
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16001", "", "")
            End Try
        End Sub

        '//Sets the rectangle that specify the location of this graphical object
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        ''' <summary>
        ''' Eight resize handles exist only outside edit mode. Returning 0 while InEdit makes
        ''' HitTest skip its handle loop.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                If Not InEdit Then
                    Return 8
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Handles are numbered row by row: 1 top-left, 2 top-centre, 3 top-right, 4 left-middle, 5
        ''' right-middle, 6 bottom-left, 7 bottom-centre, 8 bottom-right. Each is pushed 2 pixels
        ''' outward from the edge.
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim x As Integer, y As Integer
                '//Assume handleNumber valid 1..8
                Dim HandleMarkerRadius As Integer = 2
                ' Integer division is used, so for a rectangle (10,20,40,30) xCenter is 30 and
                ' yCenter is 35. Handle 8 is then at (52,52) and handle 2 at (30,18).
                Dim xCenter As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim yCenter As Integer = m_rectangle.Y + m_rectangle.Height \ 2
                Dim xRight As Integer = m_rectangle.X + m_rectangle.Width
                Dim yBottom As Integer = m_rectangle.Y + m_rectangle.Height
                x = m_rectangle.X
                y = m_rectangle.Y

                ' Any number outside 1..8 falls through to the unshifted top-left corner.
                Select Case handleNumber
                    Case 1
                        x = m_rectangle.X - HandleMarkerRadius
                        y = m_rectangle.Y - HandleMarkerRadius
                    Case 2
                        x = xCenter
                        y = m_rectangle.Y - HandleMarkerRadius
                    Case 3
                        x = xRight + HandleMarkerRadius
                        y = m_rectangle.Y - HandleMarkerRadius
                    Case 4
                        x = m_rectangle.X - HandleMarkerRadius
                        y = yCenter
                    Case 5
                        x = xRight + HandleMarkerRadius
                        y = yCenter
                    Case 6
                        x = m_rectangle.X - HandleMarkerRadius
                        y = yBottom + HandleMarkerRadius
                    Case 7
                        x = xCenter
                        y = yBottom + HandleMarkerRadius
                    Case 8
                        x = xRight + HandleMarkerRadius
                        y = yBottom + HandleMarkerRadius
                End Select
                Return New Point(x, y)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16002", "", "")
            End Try
        End Function

        ''' <summary>
        ''' Handles win over the body: a selected item is tested against each handle rectangle
        ''' first. The result is a handle number 1 to 8, then 0 for a point inside the box (move),
        ''' or -1 for a miss.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                If Me.Selected Then
                    Dim i As Integer
                    For i = 1 To HandleCount
                        If GetHandleRectangle(i).Contains(point) Then
                            Return i
                        End If
                    Next i
                End If
                '//Other case
                If PointInObject(point) Then
                    Return 0 '//Move
                Else
                    Return -1 '//No Hit
                End If
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16003", "", "")
            End Try
        End Function

        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            Return m_rectangle.Contains(point)
        End Function

        ''' <summary>
        ''' Cursors mirror the handle layout. The diagonal pairs 1/8 and 3/6 share a cursor, as do
        ''' the edge pairs 2/7 and 4/5. Any other number gives the default arrow.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim Result As Cursor = Cursors.Default
            Select Case handleNumber
                Case 1
                    Result = Cursors.SizeNWSE
                Case 2
                    Result = Cursors.SizeNS
                Case 3
                    Result = Cursors.SizeNESW
                Case 4
                    Result = Cursors.SizeWE
                Case 5
                    Result = Cursors.SizeWE
                Case 6
                    Result = Cursors.SizeNESW
                Case 7
                    Result = Cursors.SizeNS
                Case 8
                    Result = Cursors.SizeNWSE
            End Select
            Return Result
        End Function

        '//Moves a handle to the specified point
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try
                '//大小限制
                Dim nWidth As Integer = 10
                Dim nHight As Integer = 10
                ' The edges come from the normalized Rectangle property. When Locked is not 1,
                ' SetRectangle receives them unchanged, which only normalizes m_rectangle.
                Dim nTemLeft As Integer = Me.Rectangle.Left
                Dim nTemRight As Integer = Me.Rectangle.Right
                Dim nTemTop As Integer = Me.Rectangle.Top
                Dim nTemBottom As Integer = Me.Rectangle.Bottom
                If Me.Locked = 1 Then '//锁定
                    Select Case handleIndex
                        Case 1 '//Control Top_Left
                            ' For the top-left corner, X and Y are clamped independently. With
                            ' right 50 and bottom 40, dragging to (45, 5) gives left 40 and top 5,
                            ' so the width stays 10.
                            If point.X > nTemRight - nWidth Then
                                nTemLeft = nTemRight - nWidth
                                nTemTop = point.Y
                                If point.Y > nTemBottom - nHight Then
                                    nTemTop = nTemBottom - nHight
                                End If
                            ElseIf point.Y > nTemBottom - nHight Then
                                nTemTop = nTemBottom - nHight
                                nTemLeft = point.X
                                If point.X > nTemRight - nWidth Then
                                    nTemLeft = nTemRight - nWidth
                                End If
                            Else
                                nTemLeft = point.X
                                nTemTop = point.Y
                            End If
                        Case 2 '//Control Top
                            If point.Y < nTemBottom - nHight Then
                                nTemTop = point.Y
                            Else
                                nTemTop = nTemBottom - nHight
                            End If
                        Case 3 '//Control Top_Right
                            ' On the right side the comparison includes equality. A point exactly
                            ' at left + 10 takes the clamped branch but gives the same right edge.
                            If point.X <= nTemLeft + nWidth Then
                                nTemRight = nTemLeft + nWidth
                                nTemTop = point.Y
                                If point.Y >= nTemBottom - nHight Then
                                    nTemTop = nTemBottom - nHight
                                End If
                            ElseIf point.Y >= nTemBottom - nHight Then '//Top Right corner past bottom right corner
                                nTemTop = nTemBottom - nHight
                                nTemRight = point.X
                                If point.X <= nTemLeft + nWidth Then
                                    nTemRight = nTemLeft + nWidth
                                End If
                            Else '//Otherwise, top right is above and left of bottom right
                                nTemRight = point.X
                                nTemTop = point.Y
                            End If
                        Case 4 '//Control Left
                            If point.X < nTemRight - nWidth Then
                                nTemLeft = point.X
                            Else
                                nTemLeft = nTemRight - nWidth
                            End If
                        Case 5 '//Control Right
                            ' Example: with left 0, dragging the right handle to x = 5 fails the
                            ' test, so right becomes 10 and the width stays 10.
                            If point.X > nTemLeft + nWidth Then
                                nTemRight = point.X
                            Else
                                nTemRight = nTemLeft + nWidth
                            End If
                        Case 6 '//Control Bottom_Left
                            If point.X >= nTemRight - nWidth Then
                                nTemLeft = nTemRight - nWidth
                                nTemBottom = point.Y
                                If point.Y <= nTemTop + nHight Then
                                    nTemBottom = nTemTop + nHight
                                End If
                            ElseIf point.Y <= nTemTop + nHight Then
                                nTemBottom = nTemTop + nHight
                                nTemLeft = point.X
                                If point.X >= nTemRight - nWidth Then
                                    nTemLeft = nTemRight - nWidth
                                End If
                            Else
                                nTemLeft = point.X
                                nTemBottom = point.Y
                            End If
                        Case 7 ' Control bottom
                            If point.Y > nTemTop + nHight Then
                                nTemBottom = point.Y
                            Else
                                nTemBottom = nTemTop + nHight
                            End If
                        Case 8 '// Control Bottom_Right
                            If point.X <= nTemLeft + nWidth Then
                                nTemRight = nTemLeft + nWidth
                                nTemBottom = point.Y
                                If point.Y <= nTemTop + nHight Then
                                    nTemBottom = nTemTop + nHight
                                End If
                            ElseIf point.Y <= nTemTop + nHight Then
                                nTemBottom = nTemTop + nHight
                                nTemRight = point.X
                                If point.X <= nTemLeft + nWidth Then
                                    nTemRight = nTemLeft + nWidth
                                End If
                            Else
                                nTemRight = point.X
                                nTemBottom = point.Y
                            End If
                    End Select
                End If
                ' The rectangle is rebuilt from edges, so width and height are always right - left
                ' and bottom - top after clamping.
                SetRectangle(nTemLeft, nTemTop, nTemRight - nTemLeft, nTemBottom - nTemTop)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16004", "", "")
            End Try
        End Sub

        ''' <summary>
        ''' When InEdit is True no Return runs, so the function yields the Boolean default False and
        ''' a rubber-band selection skips the item.
        ''' </summary>
        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            If Not InEdit Then
                Return selectRect.IntersectsWith(m_rectangle)
            End If
        End Function

        ''' <summary>
        ''' Returns the stored rectangle as is, which may still have a negative size before
        ''' normalization.
        ''' </summary>
        Public Overrides Function RectObject() As Rectangle
            Return m_rectangle
        End Function
        ''' <summary>
        ''' The alignment setters below move or resize only when Locked equals 1. Each takes an
        ''' absolute coordinate or size, not a delta.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
            End If
        End Sub
        ''' <summary>
        ''' Aligns the bottom edge to deltaY. The last assignment decides the result, so with deltaY
        ''' 200 and height 40, Y becomes 160.
        ''' </summary>
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
                m_rectangle.Y = deltaY - m_rectangle.Height
            End If
        End Sub
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X = deltaX
            End If
        End Sub
        ''' <summary>
        ''' Aligns the right edge: with deltaX 200 and width 40, X becomes 160.
        ''' </summary>
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Me.Locked = 1 Then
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
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If
        End Sub
        ''' <summary>
        ''' Unlike the other moves this one is relative: the deltas are added to the current
        ''' position.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Not InEdit Then
                If Me.Locked = 1 Then
                    m_rectangle.X += deltaX
                    m_rectangle.Y += deltaY
                End If
            End If
        End Sub
        ''' <summary>
        ''' Places the hosted control 2 pixels inside the box and 3 pixels smaller than it, leaving
        ''' the outline visible. On Error Resume Next skips any assignment that fails, for example
        ''' when g is Nothing.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
            On Error Resume Next
            g.Width = Me.Rectangle.Width - 3
            g.Height = Me.Rectangle.Height - 3
            g.Location = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y + 2)
        End Sub
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub
        '//Makes sure the Rectangle has positive width and height
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Dim Result As Rectangle
            Try
                Dim tmp As Integer
                If x2 < x1 Then
                    tmp = x2
                    x2 = x1
                    x1 = tmp
                End If
                If y2 < y1 Then
                    tmp = y2
                    y2 = y1
                    y1 = tmp
                End If
                Result = New Rectangle(x1, y1, x2 - x1, y2 - y1)
                Return Result
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "16005", "", "")
            End Try
        End Function
        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function
        '//Makes sure the Rectangle has positive width and height
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            ' Converts the rectangle to its two corners first. X 30 with width -10 gives corners
            ' 30 and 20, so the result is X 20 with width 10.
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function

        '//Save some properties in the Serialization info object
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            ' Only the bounds, pen width and the two colors are saved. Name, group, check state
            ' and print-border flag are not written, so they return at their field defaults after
            ' deserialization.
            info.AddValue("Rectangle", m_rectangle)
            info.AddValue("PenWidth", Me.LineWidth)
            info.AddValue("LineColor", Me.LineColor)
            info.AddValue("FillColor", Me.FillColor)
        End Sub

        '//Use this constructor for deserialization
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New()
            ' The keys must match those written in GetObjectData. A missing key makes
            ' SerializationInfo throw, and this constructor has no Catch.
            Me.m_rectangle = info.GetValue("Rectangle", GetType(System.Drawing.Rectangle))
            Me.LineWidth = info.GetInt32("PenWidth")
            Me.LineColor = info.GetValue("LineColor", GetType(System.Drawing.Color))
            Me.FillColor = info.GetValue("FillColor", GetType(System.Drawing.Color))
        End Sub
#End Region

    End Class
End Namespace
