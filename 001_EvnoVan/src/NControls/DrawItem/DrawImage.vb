' Defines a selectable image element for a design surface: it keeps a pixel rectangle
' (m_rectangle) alongside position and size values in another unit that the property grid edits,
' and converts between them with CM_Pixel and Pixel_CM, passing 96. ControlProperty pushes the
' grid values into the rectangle and onto a myPicture control, while Draw, whenever the item is
' selected, writes the rectangle back into those values, so the two stay in step in both
' directions. Eight resize handles are laid out by GetHandle, found by HitTest and dragged by
' MoveHandleTo, which keeps the rectangle at least 10 pixels wide and high. Move, the alignment
' methods and MoveHandleTo resize or reposition only when Locked equals 1. Several methods catch
' errors, write them to the log and report them through MsgShow rather than letting them escape.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem
<Serializable()> _
Partial Public Class DrawImage
    Inherits DrawItemBase

#Region "初始化信息"
    ''' <summary>
    ''' Pixel geometry used for drawing, hit testing and handles; the public Rectangle property
    ''' normalizes it, but the constructors, SetRectangle and the move and align methods write it
    ''' directly.
    ''' </summary>
    Private m_rectangle As Rectangle

    'x坐标 设置控件或文本的left值
    Private _x As Double
    'y坐标 设置控件或文本的Top值
    Private _y As Double
    '宽
    Private _width As Double
    '高 
    Private _height As Double

    Private _Name As String = ""

    Private _imagepath As String = ""

    '0 标题、1、图片居中、2 图片拉伸、3 图片截取 
    Private _ImgMode As Integer = 2
    ''' <summary>
    ''' While True, Draw paints nothing at all, neither the image nor the border.
    ''' </summary>
    Public InEdit As Boolean = False
    '临时缓存，未拉伸的图片
    Public newImage As Image
#End Region
#Region "属性定义 "
    <Browsable(False),
   DisplayName("位置")>
    Public Property Rectangle() As Rectangle
        Get
            ' Normalizing on both get and set means callers always see a non-negative width and
            ' height, even if m_rectangle was written directly with inverted corners.
            Return GetNormalizedRectangle(m_rectangle)
        End Get
        Set(ByVal Value As Rectangle)
            m_rectangle = GetNormalizedRectangle(Value)
        End Set
    End Property
    <Browsable(False)>
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    <DisplayName("左边距"),
Category("位置")>
    Public Property FLeft() As Double
        Get
            Return _x
        End Get
        Set(ByVal value As Double)
            _x = value
        End Set
    End Property


    <DisplayName("上边距"),
Category("位置")>
    Public Property FTop() As Double
        Get
            Return _y
        End Get
        Set(ByVal value As Double)
            _y = value
        End Set
    End Property

    <DisplayName("宽度"),
Category("位置")>
    Public Property FWidth() As Double
        Get
            Return _width
        End Get
        Set(ByVal value As Double)
            _width = value
        End Set
    End Property

    <DisplayName("高度"),
Category("位置")>
    Public Property FHeight() As Double
        Get
            Return _height
        End Get
        Set(ByVal value As Double)
            _height = value
        End Set
    End Property
    <Description("选择图像"),
    Category("显示"),
    DisplayName("图片路径"),
    Editor(GetType(PropertyGridFileItem), GetType(System.Drawing.Design.UITypeEditor))>
    Public Overloads Property ImagePath() As String
        Get
            Return _imagepath
        End Get
        Set(ByVal value As String)

            _imagepath = value
            ' An empty path or a path to a missing file still updates _imagepath but keeps
            ' whatever image was loaded before.
            If _imagepath <> "" Then
                If System.IO.File.Exists(_imagepath) Then
                    ' Loading first and disposing afterwards means that if FromFile throws, the
                    ' old image is still intact and in use.
                    Dim loadedImage As Image = System.Drawing.Image.FromFile(Me.ImagePath)
                    If Not newImage Is Nothing Then newImage.Dispose()
                    newImage = loadedImage
                End If
            End If

        End Set
    End Property
    '0 标题、1、图片居中、2 图片拉伸、3 图片截取 
    <DisplayName("显示方式"),
     Browsable(False),
     Category("显示"),
    TypeConverter(GetType(PropertyGridImgModeItem))> _
    Public Overloads Property ImgMode() As Integer
        Get
            Return _ImgMode
        End Get
        Set(ByVal value As Integer)
            _ImgMode = value
        End Set
    End Property
#End Region
    Public Overrides ReadOnly Property Name() As String

        Get
            Return "Image"
        End Get
    End Property

    Public Overrides ReadOnly Property IconImage() As Image

        Get
            Return GetIconImage("Picture.png")
        End Get
    End Property
    '设置控件属性
    Public Overrides Sub ControlProperty(g As Control)
        ' If g is not a myPicture the CType below throws; the catch logs it and reports it,
        ' leaving m_rectangle already updated from the grid values.
        Try
            Dim pic As myPicture
            ' Grid values drive the pixel rectangle here; Draw does the reverse while the item is
            ' selected.
            m_rectangle.X = CM_Pixel(_x, 96)
            m_rectangle.Y = CM_Pixel(_y, 96)
            m_rectangle.Width = CM_Pixel(_width, 96)
            m_rectangle.Height = CM_Pixel(_height, 96)
            FName = ControlName
            If Not g Is Nothing Then
                pic = CType(g, myPicture)
                With pic
                    .FName = ControlName
                    .ImgPath = _imagepath
                    ' The control shows its BackImage stretched to fill its bounds, matching how
                    ' Draw stretches newImage into m_rectangle.
                    .BackgroundImage = .BackImage
                    .BackgroundImageLayout = ImageLayout.Stretch
                    .IsLock = bNes(Locked)
                    .IsPrint = bNes(IsPrint)
                End With
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "21006", "", "")
        End Try

    End Sub


    ''' <summary>
    ''' Takes pixel values as given, without normalizing and without filling _x, _y, _width or
    ''' _height; those are set the next time Draw runs while the item is selected.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = w
        m_rectangle.Height = h


    End Sub
    Public Overrides Sub Draw(g As Graphics)
        Try
            If Not InEdit Then

                If Selected Then


                    ' Selection guides are drawn only when FillColor is Transparent; any other
                    ' fill shows no guides or label.
                    If FillColor = Color.Transparent Then
                        Using br As New System.Drawing.SolidBrush(Color.FromArgb(60, Color.SkyBlue))
                            Using gp As New Pen(Color.Black)

                                gp.DashStyle = DashStyle.Dash
                                gp.DashPattern = New Single() {3, 3}

                                ' Two dashed lines run from the left and top edges of the surface
                                ' to the rectangle's top-left corner, marking its offsets.
                                g.DrawLine(gp, 0, Rectangle.Y, Rectangle.X, Rectangle.Y)
                                g.DrawLine(gp, Rectangle.X, 0, Rectangle.X, Rectangle.Y)
                                Using ft As New Font("Verdana", 7)
                                Dim h As Integer = ft.Height
                                Dim pt As Point
                                ' The label goes above the rectangle unless there is no room. For
                                ' example, with a font height of 12 and Rectangle.Y = 5, 5 < 12,
                                ' so it is placed 2 pixels below the bottom edge instead.
                                If Rectangle.Y < h Then
                                    pt = New Point(Rectangle.X, Rectangle.Y + Rectangle.Height + 2)
                                Else
                                    pt = New Point(Rectangle.X + 2, Rectangle.Y - h - 5)
                                End If
                                g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Pixel_CM(Rectangle.X, 96), Pixel_CM(Rectangle.Y, 96), Pixel_CM(Rectangle.Width, 96), Pixel_CM(Rectangle.Height, 96)), ft, System.Drawing.Brushes.Blue, pt)
                                End Using
                                ' Writing the converted rectangle back into the grid fields makes
                                ' the property grid follow drags and resizes made on the surface.
                                _x = Pixel_CM(Rectangle.X, 96)
                                _y = Pixel_CM(Rectangle.Y, 96)
                                _width = Pixel_CM(Rectangle.Width, 96)
                                _height = Pixel_CM(Rectangle.Height, 96)
                                Dim pen_dot As New Pen(Color.Black, 1)
                                pen_dot.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                                ' Two dotted outlines, one 3 pixels outside the item and one on
                                ' its exact bounds, mark the selection.
                                g.DrawRectangle(pen_dot, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                                g.DrawRectangle(pen_dot, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                                gp.Dispose()
                                pen_dot.Dispose()
                            End Using
                            br.Dispose()
                        End Using
                    End If
                End If
                ' The image is stretched to m_rectangle first, and the border is drawn afterwards
                ' with LineColor and LineWidth so it sits on top.
                Using pen As New Pen(LineColor, LineWidth)
                    If Not Me.newImage Is Nothing Then
                        g.DrawImage(Me.newImage, m_rectangle)
                    End If
                    g.DrawRectangle(pen, GetNormalizedRectangle(m_rectangle))
                    pen.Dispose()
                End Using
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "21001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes pixel values directly, with no normalization and no Locked check; MoveHandleTo relies
    ''' on it to commit the new edges.
    ''' </summary>
    Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        m_rectangle.X = x
        m_rectangle.Y = y
        m_rectangle.Width = width
        m_rectangle.Height = height

    End Sub

    Public Overrides ReadOnly Property HandleCount() As Integer
        Get
            ' Must match the cases in GetHandle and GetHandleCursor, since HitTest loops from 1 to
            ' this count.
            Return 8
        End Get
    End Property

    ''' <summary>
    ''' Handles are numbered row by row: 1 to 3 along the top, 4 and 5 at the middle of the left and
    ''' right sides, and 6 to 8 along the bottom. Corner handles sit 2 pixels outside the rectangle.
    ''' </summary>
    Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
        Dim ptr As Point
        Try
            Dim size As Integer = 2

            ' Despite their names, halfWidth and halfHeight are absolute midpoint coordinates. For
            ' a rectangle (10, 20, 100, 50) they are 60 and 45, so handle 2 lands at (60, 18) and
            ' handle 8 at (112, 72).
            Dim halfWidth As Integer = m_rectangle.X + (m_rectangle.Width \ 2)
            Dim halfHeight As Integer = m_rectangle.Y + (m_rectangle.Height \ 2)
            Dim rightEdge As Integer = m_rectangle.X + m_rectangle.Width
            Dim bottomEdge As Integer = m_rectangle.Y + m_rectangle.Height
            Dim x As Integer = m_rectangle.X
            Dim y As Integer = m_rectangle.Y
            ' Any handle number outside 1 to 8 leaves x and y at the rectangle's top-left corner.
            Select Case handleNumber
                Case 1
                    x = m_rectangle.X - size
                    y = m_rectangle.Y - size
                    Exit Select
                Case 2
                    x = halfWidth
                    y = m_rectangle.Y - size
                    Exit Select
                Case 3
                    x = rightEdge + size
                    y = m_rectangle.Y - size
                    Exit Select
                Case 4
                    x = m_rectangle.X - size
                    y = halfHeight
                    Exit Select
                Case 5
                    x = rightEdge + size
                    y = halfHeight
                    Exit Select
                Case 6
                    x = m_rectangle.X - size
                    y = bottomEdge + size
                    Exit Select
                Case 7
                    x = halfWidth
                    y = bottomEdge + size
                    Exit Select
                Case 8
                    x = rightEdge + size
                    y = bottomEdge + size
                    Exit Select


            End Select
            ptr = New Point(x, y)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "21002", "", "")
        End Try
        Return ptr
    End Function

    ''' <summary>
    ''' Returns a handle number from 1 to 8 when the point is on a handle, 0 when it is inside the
    ''' body, and -1 otherwise. Handles are checked first, so a handle overlapping the body wins.
    ''' </summary>
    Public Overrides Function HitTest(ByVal [point] As Point) As Integer
        Dim rtn As Integer
        Try
            If Selected Then
                Dim i As Integer
                For i = 1 To HandleCount
                    If GetHandleRectangle(i).Contains([point]) = True Then
                        rtn = i
                        ' Exit Try skips the remaining checks and goes straight to Return rtn with
                        ' the value just set.
                        Exit Try
                    End If
                Next
            End If
            If PointInObject([point]) Then
                rtn = 0
                Exit Try
            End If

            rtn = -1
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "21003", "", "")
        End Try
        Return rtn
    End Function

    Public Overrides Function PointInObject(ByVal [point] As Point) As Boolean
        Return m_rectangle.Contains([point])
    End Function

    ''' <summary>
    ''' Cursor directions mirror the handle positions in GetHandle, so diagonal corners get diagonal
    ''' cursors. Unknown numbers get the default cursor.
    ''' </summary>
    Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
        Dim cursr As Cursor = Cursors.Default
        Select Case handleNumber
            Case 1
                cursr = Cursors.SizeNWSE
                Exit Select
            Case 2
                cursr = Cursors.SizeNS
                Exit Select
            Case 3
                cursr = Cursors.SizeNESW
                Exit Select
            Case 4
                cursr = Cursors.SizeWE
                Exit Select
            Case 5
                cursr = Cursors.SizeWE
                Exit Select
            Case 6
                cursr = Cursors.SizeNESW
                Exit Select
            Case 7
                cursr = Cursors.SizeNS
                Exit Select
            Case 8
                cursr = Cursors.SizeNWSE
                Exit Select

        End Select
        Return cursr
    End Function

    ''' <summary>
    ''' Starts from the normalized edges and moves only the edges belonging to the dragged handle,
    ''' clamping each so that width and height never drop below 10 pixels.
    ''' </summary>
    Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
        Try
            Dim MinContWidth As Integer = 10
            Dim MinContHeight As Integer = 10

            Dim left As Integer = Rectangle.Left
            Dim right As Integer = Rectangle.Right
            Dim top As Integer = Rectangle.Top
            Dim bottom As Integer = Rectangle.Bottom


            ' When Locked is not 1 the Select is skipped, and SetRectangle only rewrites the
            ' current normalized edges.
            If Locked = 1 Then
                Select Case handleIndex

                    Case 1 'top-left

                        ' Dragging the top-left corner past the right limit pins left at right -
                        ' 10. For example, with right = 110 and point.X = 105, 105 > 100, so left
                        ' becomes 100 and the width stays 10. The top edge is clamped the same way
                        ' against bottom.
                        If (point.X > right - MinContWidth) Then
                            left = right - MinContWidth
                            top = point.Y
                            If point.Y > bottom - MinContHeight Then
                                top = bottom - MinContHeight
                            End If
                        Else
                            If (point.Y > bottom - MinContHeight) Then
                                top = bottom - MinContHeight
                                left = point.X
                                If point.X > right - MinContWidth Then
                                    left = right - MinContWidth
                                End If
                            Else
                                left = point.X
                                top = point.Y
                            End If
                        End If
                    Case 2 'top-center

                        ' With bottom = 80, a point at Y = 75 fails 75 < 70, so top becomes 70 and
                        ' the height is held at 10.
                        If (point.Y < bottom - MinContHeight) Then
                            top = point.Y
                        Else
                            top = bottom - MinContHeight
                        End If
                    Case 3 'top-right

                        ' This case uses <= and >=, so reaching the limit exactly also takes the
                        ' clamped value, which equals the unclamped one at that point.
                        If (point.X <= left + MinContWidth) Then
                            right = left + MinContWidth
                            top = point.Y
                            If point.Y >= bottom - MinContHeight Then
                                top = bottom - MinContHeight
                            End If
                        Else
                            If (point.Y >= bottom - MinContHeight) Then
                                top = bottom - MinContHeight
                                right = point.X
                                If point.X <= left + MinContWidth Then
                                    right = left + MinContWidth
                                End If
                            Else
                                right = point.X
                                top = point.Y
                            End If
                        End If
                    Case 4 'left-center
                        If (point.X < right - MinContWidth) Then
                            left = point.X
                        Else
                            left = right - MinContWidth
                        End If

                    Case 5 'right-center
                        ' With left = 10, dragging to X = 15 gives 15 > 20 false, so right becomes
                        ' 20 and the width is 10.
                        If (point.X > left + MinContWidth) Then
                            right = point.X
                        Else
                            right = left + MinContWidth
                        End If
                    Case 6 'bottom left
                        If (point.X >= right - MinContWidth) Then
                            left = right - MinContWidth
                            bottom = point.Y
                            If (point.Y <= top + MinContHeight) Then
                                bottom = top + MinContHeight
                            End If
                        Else
                            If (point.Y <= top + MinContHeight) Then
                                bottom = top + MinContHeight
                                left = point.X
                                If point.X >= right - MinContWidth Then
                                    left = right - MinContWidth
                                End If
                            Else
                                left = point.X
                                bottom = point.Y
                            End If
                        End If
                    Case 7 'bottom center
                        If (point.Y > top + MinContHeight) Then
                            bottom = point.Y
                        Else
                            bottom = top + MinContHeight
                        End If
                    Case 8 'bottom right
                        If (point.X <= left + MinContWidth) Then
                            right = left + MinContWidth
                            bottom = point.Y
                            If (point.Y <= top + MinContHeight) Then
                                bottom = top + MinContHeight
                            End If
                        Else
                            If (point.Y <= top + MinContHeight) Then
                                bottom = top + MinContHeight
                                right = point.X
                                If point.X <= left + MinContWidth Then
                                    right = left + MinContWidth
                                End If
                            Else
                                right = point.X
                                bottom = point.Y
                            End If
                        End If
                End Select
            End If

            ' Width and height come from the edges, so a clamped edge always yields at least 10 in
            ' that dimension.
            SetRectangle(left, top, right - left, bottom - top)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "21004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Used for selecting by dragging a box: any overlap with the raw pixel rectangle counts, not
    ''' just full containment.
    ''' </summary>
    Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean

        Return (selectRect.IntersectsWith(m_rectangle))

    End Function

    Public Overrides Function RectObject() As Rectangle

        Return m_rectangle
    End Function

    ''' <summary>
    ''' Despite the parameter name, this sets an absolute top coordinate rather than adding an
    ''' offset.
    ''' </summary>
    Public Overrides Sub TopLoc(ByVal deltaY As Integer)
        If Locked = 1 Then
            m_rectangle.Y = deltaY
        End If

    End Sub
    Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
        If Locked = 1 Then
            m_rectangle.Y = deltaY
            ' This aligns the bottom edge to deltaY. For example, deltaY 200 with a height of 50
            ' gives Y = 150; the assignment above it is overwritten.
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
            ' This aligns the right edge to deltaX. For example, deltaX 300 with a width of 80
            ' gives X = 220.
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
    Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
        If Locked = 1 Then
            m_rectangle.Width = width
            m_rectangle.Height = height
        End If
    End Sub

    ''' <summary>
    ''' This is the only positioning method here that adds the deltas instead of assigning an
    ''' absolute value.
    ''' </summary>
    Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)

        If Locked = 1 Then
            m_rectangle.X += deltaX
            m_rectangle.Y += deltaY
        End If
    End Sub
    Public Overrides Sub ctrlMove(g As Control)
        ' Each assignment runs even if an earlier one throws; if g is Nothing, all three fail
        ' silently.
        On Error Resume Next
        ' The control is kept 3 pixels smaller and 2 pixels inset from the item's rectangle, so
        ' the outline drawn by Draw stays visible around it.
        g.Width = m_rectangle.Width - 3
        g.Height = m_rectangle.Height - 3
        g.Location = New Point(m_rectangle.X + 2, m_rectangle.Y + 2)
    End Sub

    ''' <summary>
    ''' Swaps coordinates so the result always has its origin at the smaller x and y. For example,
    ''' (50, 40, 10, 20) becomes Rectangle(10, 20, 40, 20). If an exception is caught, the function
    ''' falls through and returns an empty Rectangle.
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
            MsgShow(ex, "21005", "", "")
        End Try
    End Function

    Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle

        Return (GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y))
    End Function

    Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
        ' Passing the far corner as X + Width lets a negative size flip. For example, X = 100 and
        ' Width = -30 give x2 = 70, so the result has X = 70 and Width = 30.
        Return (GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height))
    End Function
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Only the normalized rectangle is stored here, under the key "ImageRectangle"; the image
        ' path, the grid values and the image itself are not.
        info.AddValue("ImageRectangle", Rectangle)
    End Sub
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()
        Dim new_rectangle As Rectangle = CType(info.GetValue("ImageRectangle", GetType(Rectangle)), Rectangle)
        ' Assigning through the Rectangle property normalizes the restored value again, so the key
        ' must hold a Rectangle.
        Rectangle = new_rectangle
    End Sub


End Class
End Namespace
