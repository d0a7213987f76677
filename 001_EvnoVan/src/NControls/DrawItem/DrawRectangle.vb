Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports CommonClass

Namespace NControls.DrawItem

    ''' <summary>
    ''' 矩形类对象的共用部分：像素矩形与厘米属性(FLeft..FHeight)、8 个句柄、最小 10x10 的拉伸、对齐和移动。
    ''' 与其他 Draw* 相同，Locked=1(未锁定)时才能移动和改变大小。
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class DrawRectItem
        Inherits DrawItemBase

        ''' <summary>
        ''' This is the raw pixel rectangle, and it may hold a negative width or height; the
        ''' Rectangle property and Normalize return or store the positive-size form.
        ''' </summary>
        Protected m_rectangle As Rectangle
        ''' <summary>
        ''' These are the position and size in centimetres behind FLeft to FHeight; ControlProperty
        ''' turns them into pixels, and DrawSelection writes the pixel values back.
        ''' </summary>
        Protected _x, _y, _width, _height As Double
        ''' <summary>
        ''' Backing value for FName, which ControlProperty copies from ControlName.
        ''' </summary>
        Private _Name As String = ""

        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            ' Stored without normalizing, so a negative w or h survives until Normalize, the
            ' Rectangle setter or MoveHandleTo rewrites it.
            m_rectangle = New Rectangle(x, y, w, h)
        End Sub

        <Browsable(False)> _
        Public Property Rectangle() As Rectangle
            Get
                ' Reads give a positive-size copy and leave m_rectangle itself unchanged.
                Return GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal value As Rectangle)
                ' Writes are normalized before they are stored.
                m_rectangle = GetNormalizedRectangle(value)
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

        <Category("位置"), DisplayName("左边距")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal value As Double)
                _x = value
            End Set
        End Property
        <Category("位置"), DisplayName("上边距")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal value As Double)
                _y = value
            End Set
        End Property
        <Category("位置"), DisplayName("宽度")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal value As Double)
                _width = value
            End Set
        End Property
        <Category("位置"), DisplayName("高度")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal value As Double)
                _height = value
            End Set
        End Property

        ''' <summary>厘米属性换算成像素矩形(属性面板改了位置后调用)。</summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            ' Each coordinate goes through CM_Pixel with 96, the same value DrawSelection passes
            ' to Pixel_CM for the reverse direction.
            m_rectangle.X = CM_Pixel(_x, 96)
            m_rectangle.Y = CM_Pixel(_y, 96)
            m_rectangle.Width = CM_Pixel(_width, 96)
            m_rectangle.Height = CM_Pixel(_height, 96)
            ' Also copies the grid name ControlName into FName.
            FName = ControlName
        End Sub

        ''' <summary>选中时的虚线框、定位线和位置文字，并把像素位置写回厘米属性。</summary>
        Protected Sub DrawSelection(ByVal g As Graphics)
            ' Nothing is drawn, and the centimetre fields are not refreshed, unless the object is
            ' selected and its fill is still Transparent.
            If Not Selected OrElse FillColor <> Color.Transparent Then Exit Sub
            Dim r As Rectangle = Rectangle
            Using p As New Pen(Color.Black)
                p.DashStyle = DashStyle.Dash
                p.DashPattern = New Single() {3, 3}
                ' Two dashed guide lines run from the canvas edges to the top-left corner: one
                ' along y = r.Y starting at x 0, and one along x = r.X starting at y 0.
                g.DrawLine(p, 0, r.Y, r.X, r.Y)
                g.DrawLine(p, r.X, 0, r.X, r.Y)
                Using f As New Font("Verdana", 7)
                    ' The label goes above the object, 5 pixels plus one font height over the top
                    ' edge; if the top is closer to 0 than one font height, the label goes 2
                    ' pixels below the bottom edge instead. For example, r.Y = 5 with a font
                    ' height of 12 puts it underneath.
                    Dim pt As Point = IIf(r.Y < f.Height, New Point(r.X, r.Bottom + 2), New Point(r.X + 2, r.Y - f.Height - 5))
                    g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Pixel_CM(r.X, 96), Pixel_CM(r.Y, 96), Pixel_CM(r.Width, 96), Pixel_CM(r.Height, 96)), f, Brushes.Blue, pt)
                End Using
                ' The pixel rectangle is written back into the centimetre fields on each repaint,
                ' so after a drag or resize the grid values follow the object.
                _x = Pixel_CM(r.X, 96)
                _y = Pixel_CM(r.Y, 96)
                _width = Pixel_CM(r.Width, 96)
                _height = Pixel_CM(r.Height, 96)
                p.DashStyle = DashStyle.Dot
                ' A dotted frame 3 pixels outside each edge marks the selection.
                g.DrawRectangle(p, r.X - 3, r.Y - 3, r.Width + 6, r.Height + 6)
            End Using
        End Sub

        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property

        ''' <summary>1-3 上边，4、5 左右边中点，6-8 下边，各在矩形外 2 像素。</summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            ' cx and cy use integer division, so with a width of 101 the middle handles sit 50
            ' pixels in from the left.
            Dim cx As Integer = m_rectangle.X + m_rectangle.Width \ 2
            Dim cy As Integer = m_rectangle.Y + m_rectangle.Height \ 2
            ' Handles sit 2 pixels outside the rectangle; for (10,20,100,50), handle 1 is at
            ' (8,18), 2 at (60,18), 5 at (112,45) and 8 at (112,72).
            Dim l As Integer = m_rectangle.X - 2, t As Integer = m_rectangle.Y - 2
            Dim r As Integer = m_rectangle.Right + 2, b As Integer = m_rectangle.Bottom + 2
            Select Case handleNumber
                Case 1 : Return New Point(l, t)
                Case 2 : Return New Point(cx, t)
                Case 3 : Return New Point(r, t)
                Case 4 : Return New Point(l, cy)
                Case 5 : Return New Point(r, cy)
                Case 6 : Return New Point(l, b)
                Case 7 : Return New Point(cx, b)
                Case 8 : Return New Point(r, b)
            End Select
            ' Any number outside 1 to 8 returns the top-left corner.
            Return m_rectangle.Location
        End Function

        Public Overrides Function HitTest(ByVal point As Point) As Integer
            ' Handles count only while the object is selected, and they are tested before the
            ' body, so a point inside both a handle square and the rectangle returns the handle
            ' number rather than 0.
            If Selected Then
                For i As Integer = 1 To HandleCount
                    If GetHandleRectangle(i).Contains(point) Then Return i
                Next
            End If
            ' 0 means inside the body and -1 means a miss.
            If PointInObject(point) Then Return 0
            Return -1
        End Function

        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            ' Uses the normalized rectangle, so a rectangle stored with a negative size is still
            ' hit.
            Return Rectangle.Contains(point)
        End Function

        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Select Case handleNumber
                ' Each corner handle gets the diagonal cursor that matches its position: top-left
                ' and bottom-right share one, top-right and bottom-left the other.
                Case 1, 8 : Return Cursors.SizeNWSE
                Case 2, 7 : Return Cursors.SizeNS
                Case 3, 6 : Return Cursors.SizeNESW
                Case 4, 5 : Return Cursors.SizeWE
            End Select
            Return Cursors.Default
        End Function

        ''' <summary>拖动句柄改变大小，宽高最少 10 像素；锁定时不变。</summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            ' Starts from the normalized rectangle, so even when locked the stored rectangle is
            ' rewritten in normalized form at the end.
            Dim r As Rectangle = Rectangle
            Dim left As Integer = r.Left, top As Integer = r.Top, right As Integer = r.Right, bottom As Integer = r.Bottom
            If Locked = 1 Then
                ' Handles 1, 4 and 6 move the left edge, and 3, 5 and 8 move the right; each edge
                ' stops 10 pixels short of the opposite one. For (10,20,100,50), dragging handle 5
                ' to x = 15 gives right = max(15, 20) = 20, a width of 10.
                Select Case handleIndex
                    Case 1, 4, 6 : left = Math.Min(point.X, right - 10)
                    Case 3, 5, 8 : right = Math.Max(point.X, left + 10)
                End Select
                ' The vertical pass is separate, so a corner handle changes both axes; dragging
                ' handle 1 of the same rectangle to (200,0) gives left 100 and top 0, which is
                ' (100,0,10,70).
                Select Case handleIndex
                    Case 1, 2, 3 : top = Math.Min(point.Y, bottom - 10)
                    Case 6, 7, 8 : bottom = Math.Max(point.Y, top + 10)
                End Select
            End If
            m_rectangle = New Rectangle(left, top, right - left, bottom - top)
        End Sub

        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            ' Uses the normalized rectangle, so selection by rectangle also finds an object stored
            ' with a negative size.
            Return selectRect.IntersectsWith(Rectangle)
        End Function

        Public Overrides Function RectObject() As Rectangle
            ' Returns the raw, unnormalized rectangle, unlike the Rectangle property.
            Return m_rectangle
        End Function

        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            ' Every move, position and size method below does nothing while Locked is 0.
            If Locked = 1 Then m_rectangle.Offset(deltaX, deltaY)
        End Sub
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            ' deltaY is the new top coordinate, not an offset.
            If Locked = 1 Then m_rectangle.Y = deltaY
        End Sub
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            ' Puts the bottom edge at the given value: BottomLoc(200) on a rectangle 50 high sets
            ' Y to 150.
            If Locked = 1 Then m_rectangle.Y = deltaY - m_rectangle.Height
        End Sub
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Locked = 1 Then m_rectangle.X = deltaX
        End Sub
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            ' Likewise puts the right edge at deltaX.
            If Locked = 1 Then m_rectangle.X = deltaX - m_rectangle.Width
        End Sub
        Public Overrides Sub heightAlign(ByVal height As Integer)
            ' Sizes are set directly and are not held to the 10-pixel minimum that MoveHandleTo
            ' keeps.
            If Locked = 1 Then m_rectangle.Height = height
        End Sub
        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Locked = 1 Then m_rectangle.Width = width
        End Sub
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            ' Size takes width first, the reverse of this method's parameter order.
            If Locked = 1 Then m_rectangle.Size = New Size(width, height)
        End Sub

        Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
            If g Is Nothing Then Exit Sub
            ' The control is moved in one pixel from the top-left and made one pixel smaller, so
            ' for (10,20,100,50) it sits at (11,21) with size 99x49, and its right and bottom
            ' edges meet the rectangle's.
            g.Location = New Point(Rectangle.X + 1, Rectangle.Y + 1)
            g.Size = New Size(Rectangle.Width - 1, Rectangle.Height - 1)
        End Sub

        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub

        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            ' Taking the smaller edge and the absolute size flips a reversed rectangle:
            ' (50,50,-20,-10) becomes (30,40,20,10).
            Return New Rectangle(Math.Min(r.Left, r.Right), Math.Min(r.Top, r.Bottom), Math.Abs(r.Width), Math.Abs(r.Height))
        End Function

        ''' <summary>线型 0-4 对应实线、虚线、点线、点划线、双点划线。</summary>
        Protected Shared Sub SetDash(ByVal p As Pen, ByVal lineType As Integer)
            Select Case lineType
                Case 1 : p.DashStyle = DashStyle.Dash
                Case 2 : p.DashStyle = DashStyle.Dot
                Case 3 : p.DashStyle = DashStyle.DashDot
                Case 4 : p.DashStyle = DashStyle.DashDotDot
                ' 0 and any value outside 1 to 4 give a solid line.
                Case Else : p.DashStyle = DashStyle.Solid
            End Select
        End Sub
    End Class

    ''' <summary>
    ''' 矩形框：只打印边框(FType "Retangle"，线色、线宽、线型)。
    ''' </summary>
    <Serializable()> _
    Public Class DrawRectangle
        Inherits DrawRectItem

        ''' <summary>
        ''' The line-style code passed to SetDash; its default of 0 draws a solid line.
        ''' </summary>
        Private _LineType As Integer

        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            MyBase.New(x, y, w, h)
        End Sub

        <Category("显示"), DisplayName("线型"), TypeConverter(GetType(PropertyGridLineTypeItem))> _
        Public Property FLineType() As Integer
            Get
                Return _LineType
            End Get
            Set(ByVal value As Integer)
                _LineType = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the base class's hidden LineColor in the grid; both names share one value.
        ''' </summary>
        <Category("显示"), DisplayName("线条颜色")> _
        Public Property FLineColor() As Color
            Get
                Return LineColor
            End Get
            Set(ByVal value As Color)
                LineColor = value
            End Set
        End Property

        <Category("显示"), DisplayName("线条宽度")> _
        Public Property FLineWidth() As Integer
            Get
                Return LineWidth
            End Get
            Set(ByVal value As Integer)
                ' Widths below 1, including 0 and negatives, are stored as 1.
                LineWidth = Math.Max(1, value)
            End Set
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' Returned exactly as spelled; this is the FType value under which this class is
                ' saved.
                Return "Retangle"
            End Get
        End Property

        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                ' In edit mode the control in selectControls shows the object, so nothing is
                ' painted here.
                If InEdit Then Exit Sub
                ' The selection marks are drawn first, so the border is drawn on top of them.
                DrawSelection(g)
                Using p As New Pen(LineColor, LineWidth)
                    SetDash(p, _LineType)
                    g.DrawRectangle(p, Rectangle)
                End Using
            Catch ex As Exception
                ' Errors are logged first and then reported to the user through MsgShow.
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "29001", "", "")
            End Try
        End Sub
    End Class

End Namespace
