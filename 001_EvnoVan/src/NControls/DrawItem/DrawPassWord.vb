' Defines a drawable item for a password field on a design surface, plus a separate settings
' class, DrawProperty, that holds a name, size, type, background colour, image path and
' print-background flag for a property grid. The item keeps a pixel rectangle alongside
' double-valued position and size properties. ControlProperty turns the doubles into pixels, and
' Draw writes the pixel rectangle back into them while the item is selected, so the two stay in
' step. Hit testing, eight resize handles with their cursors, and the move, resize and align
' methods all work on that one rectangle. The move, resize and align methods only change it when
' Locked equals 1, and InEdit switches off drawing and hit testing.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports CommonClass
Namespace NControls.DrawItem
    <Serializable()> _
    Public Class DrawPassWord
        Inherits DrawItemBase

        ''' <summary>
        ''' The pixel rectangle used for drawing, hit testing and handles; SetRectangle, the
        ''' constructor and the align methods write it without normalizing, so its width or height
        ''' can briefly be negative until Normalize or the Rectangle setter runs.
        ''' </summary>
        Private m_rectangle As Rectangle
        ''' <summary>
        ''' Position and size in the units passed to Fun.CM_Pixel/Fun.Pixel_CM at 96;
        ''' ControlProperty rebuilds m_rectangle from these, so they must already hold the wanted
        ''' values before it is called.
        ''' </summary>
        Dim _x As Double, _y As Double, _width As Double, _height As Double
        Dim _Name As String = ""
        Dim _LineType As Integer

        ''' <summary>
        ''' Font kept as text in the form "name,sizept"; ControlProperty parses it and falls back to
        ''' this default when parsing fails.
        ''' </summary>
        Private _Fonts As String = "宋体,9pt"
        Dim _StrText As String = ""
        Dim _AlignV As Integer = 1
        Dim _AlignH As Integer = 1
        Dim _IsBorders As Boolean = True
        ''' <summary>
        ''' While True, Draw paints nothing, and PointInObject and IntersectsWith fall through and
        ''' return False, so the item can't be hit or rubber-band selected.
        ''' </summary>
        Public InEdit As Boolean = False
        <Browsable(False)> _
        <DisplayName("位置")> _
        Public Property Rectangle() As Rectangle
            Get
                ' Both getter and setter normalize, so callers always see a non-negative width and
                ' height even if m_rectangle was stored inverted.
                Return DrawPassWord.GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal value As Rectangle)
                m_rectangle = DrawPassWord.GetNormalizedRectangle(value)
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
        <CategoryAttribute("位置")> _
        <DisplayName("左边距")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal value As Double)
                _x = value
            End Set
        End Property
        <CategoryAttribute("位置")> _
        <DisplayName("上边距")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal value As Double)
                _y = value
            End Set
        End Property
        <CategoryAttribute("位置")> _
        <DisplayName("宽度")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal value As Double)
                _width = value
            End Set
        End Property
        <CategoryAttribute("位置")> _
        <DisplayName("高度")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal value As Double)
                _height = value
            End Set
        End Property
        <EditorAttribute(GetType(PropertyGridFontItem), GetType(UITypeEditor)), _
        CategoryAttribute("显示"), _
        DisplayName("字体")> _
        Public Property FFont() As String
            Get
                Return _Fonts
            End Get
            Set(ByVal value As String)
                _Fonts = value
            End Set
        End Property

        ''' <summary>
        ''' Fixed type name for every instance, unlike FName, which carries the individual control's
        ''' name.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "PassWord"
            End Get
        End Property

        ''' <summary>
        ''' Takes pixel values straight into m_rectangle; the double fields stay at zero until Draw
        ''' copies them back or the properties are set.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = w
            m_rectangle.Height = h
        End Sub

        Public Overrides Sub ControlProperty(ByVal g As Control)
            Try
                ' Converts the stored doubles to pixels at 96; CInt rounds, so for example a value
                ' that maps to 37.6 pixels becomes 38.
                m_rectangle.X = CInt(Fun.CM_Pixel(_x, 96))
                m_rectangle.Y = CInt(Fun.CM_Pixel(_y, 96))
                m_rectangle.Width = CInt(Fun.CM_Pixel(_width, 96))
                m_rectangle.Height = CInt(Fun.CM_Pixel(_height, 96))
                ' Copies the base class's ControlName into the grid-visible FName.
                Me.FName = ControlName
                Try
                    ' Checks that the font text can build a real Font: "宋体,9pt" splits into
                    ' {"宋体","9pt"}, the Mid drops the last two characters to leave "9", and the
                    ' test font is disposed straight away.
                    Dim strtmp() As String = _Fonts.Split(",")
                    Dim newfont As New Font(strtmp(0), CSng(Mid(strtmp(1), 1, Len(strtmp(1)) - 2)))
                    newfont.Dispose()
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString)
                    ' Any failure, such as text with no comma (strtmp(1) is out of range) or a
                    ' size that isn't numeric, resets the font to the default instead of leaving
                    ' bad text.
                    _Fonts = "宋体,9pt"
                End Try
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
            End Try
        End Sub

        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                Dim faceW As Integer
                ' Nothing at all is drawn while InEdit is True.
                If Not InEdit Then
                    ' The guides, coordinate label and dotted frames appear only for a selected
                    ' item whose FillColor is Transparent.
                    If Selected AndAlso Me.FillColor = Color.Transparent Then
                        Using fillBrush As New SolidBrush(Color.FromArgb(60, Color.White))
                            Using dash As New Pen(Color.Black)
                                dash.DashStyle = Drawing2D.DashStyle.Dash
                                dash.DashPattern = New Single() {3.0F, 3.0F} '线段成分为3，间隔成分为3
                                ' Dashed guide lines run from the surface's left edge and top edge
                                ' to the rectangle's top-left corner.
                                g.DrawLine(dash, 0, Me.Rectangle.Y, Me.Rectangle.X, Me.Rectangle.Y)
                                g.DrawLine(dash, Me.Rectangle.X, 0, Me.Rectangle.X, Me.Rectangle.Y)
                                Dim fonts1 As Font = New Font("Verdana", 7)


                                faceW = fonts1.Height
                                Dim ffp As New Point
                                ' Puts the label below the item when there is no room above it:
                                ' with a label font height of 12 and Y = 5, it goes at (X, Y +
                                ' Height + 2); with Y = 40 it goes at (X + 2, 40 - 12 - 5 = 23).
                                If Me.Rectangle.Y < faceW Then
                                    ffp = New Point(Me.Rectangle.X, Me.Rectangle.Y + Me.Rectangle.Height + 2)
                                Else
                                    ffp = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y - faceW - 5)
                                End If
                                g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Me.Rectangle.X, 96), Fun.Pixel_CM(Me.Rectangle.Y, 96), Fun.Pixel_CM(Me.Rectangle.Width, 96), Fun.Pixel_CM(Me.Rectangle.Height, 96)), fonts1, Brushes.Blue, ffp)
                                fonts1.Dispose()
                                ' Writes the current pixel rectangle back into the double fields
                                ' so the property grid reflects drags and resizes done on the
                                ' surface.
                                _x = Fun.Pixel_CM(Me.Rectangle.X, 96)
                                _y = Fun.Pixel_CM(Me.Rectangle.Y, 96)
                                _width = Fun.Pixel_CM(Me.Rectangle.Width, 96)
                                _height = Fun.Pixel_CM(Me.Rectangle.Height, 96)
                                Dim borderPens As New Pen(Color.Black, 1)
                                borderPens.DashStyle = Drawing2D.DashStyle.Dot
                                ' The outer dotted frame is inflated by 3 pixels on each side, and
                                ' the inner one traces the exact bounds.
                                g.DrawRectangle(borderPens, m_rectangle.X - 3, m_rectangle.Y - 3, m_rectangle.Width + 6, m_rectangle.Height + 6)
                                g.DrawRectangle(borderPens, m_rectangle.X, m_rectangle.Y, m_rectangle.Width, m_rectangle.Height)
                                dash.Dispose()
                                borderPens.Dispose()
                            End Using
                            fillBrush.Dispose()
                        End Using
                    End If
                    ' Every visible item, selected or not, gets a translucent yellow fill (alpha
                    ' 80) and a 1-pixel black border.
                    Using borderPen As New Pen(Color.Black, 1)
                        Using fildelSolidBrush As New SolidBrush(Color.FromArgb(80, Color.Yellow))
                            If Not InEdit Then
                                g.FillRectangle(fildelSolidBrush, Me.GetNormalizedRectangle(m_rectangle))
                            End If
                        End Using
                        g.DrawRectangle(borderPen, Me.GetNormalizedRectangle(m_rectangle))
                    End Using
                End If
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27001", "", "")
            End Try
        End Sub
        ''' <summary>
        ''' Stores the values as given, with no normalization; MoveHandleTo relies on it after
        ''' clamping the edges itself.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            m_rectangle.X = x
            m_rectangle.Y = y
            m_rectangle.Width = width
            m_rectangle.Height = height
        End Sub

        '''''
        ' Editing
        '''''
        ' Return the number of handles.
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                Return 8
            End Get
        End Property
        ' Return the point associated with this handle.
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim x As Integer
                Dim y As Integer
                Dim hSize As Integer = 2
                Dim xx As Integer = m_rectangle.X + m_rectangle.Width \ 2
                Dim yy As Integer = m_rectangle.Y + m_rectangle.Height \ 2
                Dim rx As Integer = m_rectangle.X + m_rectangle.Width
                Dim ry As Integer = m_rectangle.Y + m_rectangle.Height
                x = m_rectangle.X
                y = m_rectangle.Y
                Select Case handleNumber
                    Case 1
                        x = m_rectangle.X - hSize
                        y = m_rectangle.Y - hSize
                        Exit Select
                    Case 2
                        x = xx
                        y = m_rectangle.Y - hSize
                        Exit Select
                    Case 3
                        x = rx + hSize
                        y = m_rectangle.Y - hSize
                        Exit Select
                    Case 4
                        x = m_rectangle.X - hSize
                        y = yy
                        Exit Select
                    Case 5
                        x = rx + hSize
                        y = yy
                        Exit Select
                    Case 6
                        x = m_rectangle.X - hSize
                        y = ry + hSize
                        Exit Select
                    Case 7
                        x = xx
                        y = ry + hSize
                        Exit Select
                    Case 8
                        x = rx + hSize
                        y = ry + hSize
                        Exit Select
                End Select
                Return New Point(x, y)
            Catch ex As Exception
                ' After logging, execution falls out of the function, which then returns the
                ' default Point (0,0).
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27002", "", "")
            End Try
        End Function
        ' Return the item that is at this point or -1.
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                ' See if this item is selected and the point
                ' is over one of its selection handles.
                If Selected Then
                    For i As Integer = 1 To Me.HandleCount
                        If GetHandleRectangle(i).Contains(point) Then Return i
                    Next i
                End If
                ' See if the point is inside the rectangle.
                If PointInObject(point) Then Return 0
                Return -1
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27003", "", "")
            End Try
        End Function
        ' Return True if the point is in this item.
        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            ' Uses the raw m_rectangle, so a rectangle stored with a negative width or height
            ' contains no points until it is normalized.
            If Not InEdit Then
                Return m_rectangle.Contains(point)
            End If
        End Function
        ' Return a cursor for this handle.按照角标属性更改光标显示的形态
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
            Dim cusors As Cursor = Cursors.Default
            Select Case handleNumber
                Case 1
                    cusors = Cursors.SizeNWSE
                    Exit Select
                Case 2
                    cusors = Cursors.SizeNS
                    Exit Select
                Case 3
                    cusors = Cursors.SizeNESW
                    Exit Select
                Case 4
                    cusors = Cursors.SizeWE
                    Exit Select
                Case 5
                    cusors = Cursors.SizeWE
                    Exit Select
                Case 6
                    cusors = Cursors.SizeNESW
                    Exit Select
                Case 7
                    cusors = Cursors.SizeNS
                    Exit Select
                Case 8
                    cusors = Cursors.SizeNWSE
                    Exit Select
            End Select
            Return cusors
        End Function
        '''''
        ' Moving
        '''''
        ' Move the point to this location.
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try
                Dim W As Integer = 10
                Dim H As Integer = 10

                Dim nLeft As Integer = Me.Rectangle.Left
                Dim nRight As Integer = Me.Rectangle.Right
                Dim nTop As Integer = Me.Rectangle.Top
                Dim nBottom As Integer = Me.Rectangle.Bottom
                If Me.Locked = 1 Then
                    Select Case handleIndex
                        Case 1
                            '左上角
                            '左上角不能大于右下角
                            If point.X > nRight - W Then
                                nLeft = nRight - W
                                nTop = point.Y
                                If point.Y > nBottom - H Then
                                    nTop = nBottom - H
                                End If
                            ElseIf point.Y > nBottom - H Then
                                nTop = nBottom - H
                                nLeft = point.X
                                If point.X > nRight - W Then
                                    nLeft = nRight - W
                                End If
                            Else
                                nLeft = point.X
                                nTop = point.Y
                            End If

                            Exit Select
                        Case 2
                            '上边
                            If point.Y < nBottom - H Then
                                nTop = point.Y
                            Else
                                nTop = nBottom - H
                            End If
                            Exit Select
                        Case 3
                            '右上角
                            If point.X <= nLeft + W Then
                                nRight = nLeft + W
                                nTop = point.Y
                                If point.Y >= nBottom - H Then
                                    nTop = nBottom - H
                                End If
                            ElseIf point.Y >= nBottom - H Then
                                nTop = nBottom - H
                                nRight = point.X
                                If point.X <= nLeft + W Then
                                    nRight = nLeft + W
                                End If
                            Else
                                nRight = point.X
                                nTop = point.Y
                            End If

                            Exit Select
                        Case 4
                            '左边
                            If point.X < nRight - W Then
                                nLeft = point.X
                            Else
                                nLeft = nRight - W
                            End If
                            Exit Select
                        Case 5
                            '右边
                            If point.X > nLeft + W Then
                                nRight = point.X
                            Else
                                nRight = nLeft + W
                            End If
                            Exit Select
                        Case 6
                            '左下角
                            If point.X >= nRight - W Then
                                nLeft = nRight - W
                                nBottom = point.Y
                                If point.Y > nTop + H Then
                                    nBottom = point.Y
                                Else
                                    nBottom = nTop + H
                                End If
                            ElseIf point.Y <= nTop + H Then
                                nBottom = nTop + H
                                nLeft = point.X
                                If point.X < nRight - W Then
                                    nLeft = point.X
                                Else
                                    nLeft = nRight - W
                                End If
                            Else
                                nLeft = point.X
                                nBottom = point.Y
                            End If

                            Exit Select
                        Case 7
                            '下边
                            If point.Y > nTop + H Then
                                nBottom = point.Y
                            Else
                                nBottom = nTop + H
                            End If
                            Exit Select
                        Case 8
                            '右下角
                            If point.X <= nLeft + W Then
                                nRight = nLeft + W
                                nBottom = point.Y
                                If point.Y > nTop + H Then
                                    nBottom = point.Y
                                Else
                                    nBottom = nTop + H
                                End If
                            ElseIf point.Y <= nTop + H Then
                                nBottom = nTop + H
                                nRight = point.X
                                If point.X > nLeft + W Then
                                    nRight = point.X
                                Else
                                    nRight = nLeft + W
                                End If
                            Else
                                nRight = point.X
                                nBottom = point.Y
                            End If
                            Exit Select
                    End Select
                End If
                ' Width and height are computed from the clamped edges, so they are at least 10
                ' whenever a handle case ran.
                Me.SetRectangle(nLeft, nTop, nRight - nLeft, nBottom - nTop)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "27004", "", "")
            End Try
        End Sub
        ' See if this object intersects the rectangle.
        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            ' A selection rectangle never picks up the item while InEdit is True, because the
            ' function then returns the default False.
            If Not InEdit Then
                Return selectRect.IntersectsWith(m_rectangle)
            End If
        End Function
        ' Return the smallest rectangle that holds the object.
        Public Overrides Function RectObject() As Rectangle
            ' Returns the stored rectangle as it is, without normalizing it, unlike the Rectangle
            ' property.
            Return m_rectangle
        End Function

        ''' <summary>
        ''' Despite the parameter name, this takes an absolute Y for the top edge, not an offset.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then m_rectangle.Y = deltaY
        End Sub

        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Y = deltaY
                ' Only this second assignment matters: it places the bottom edge on deltaY, so
                ' deltaY 200 with Height 30 gives Y = 170.
                m_rectangle.Y = deltaY - m_rectangle.Height
            End If
        End Sub

        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Me.Locked = 1 Then m_rectangle.X = deltaX
        End Sub

        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            ' Places the right edge on deltaX; for example, deltaX 300 with Width 80 gives X =
            ' 220.
            If Me.Locked = 1 Then m_rectangle.X = deltaX - m_rectangle.Width
        End Sub

        Public Overrides Sub heightAlign(ByVal height As Integer)
            If Me.Locked = 1 Then m_rectangle.Height = height
        End Sub

        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Me.Locked = 1 Then m_rectangle.Width = width
        End Sub
        ''' <summary>
        ''' The parameters arrive in the order height, then width, which is the reverse of the
        ''' assignments below.
        ''' </summary>
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Me.Locked = 1 Then
                m_rectangle.Width = width
                m_rectangle.Height = height
            End If
        End Sub
        ''' <summary>
        ''' This, unlike the align methods, adds relative offsets to the current position.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If Me.Locked = 1 Then
                m_rectangle.X += deltaX
                m_rectangle.Y += deltaY
            End If
        End Sub
        ''' <summary>
        ''' Sizes and places a hosted control inside the item's frame: rectangle (10,10,100,30)
        ''' gives a control at (12,12) sized 97 by 27. It ends at x 109, inside the border drawn at
        ''' x 110.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As Control)
            ' Any failing assignment is skipped, and the remaining ones still run.
            On Error Resume Next
            g.Width = Me.Rectangle.Width - 3
            g.Height = Me.Rectangle.Height - 3
            g.Location = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y + 2)
        End Sub

        Public Overrides Sub Normalize()
            m_rectangle = DrawPassWord.GetNormalizedRectangle(m_rectangle)
        End Sub

        ' Return a normalized Rectangle where Width
        ' and Height are non-negative.
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
            Try
                Dim tmp As Integer
                ' Swapping the corners makes the result the same whichever corner came first:
                ' (50,40,10,20) becomes the rectangle (10,20,40,20).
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
                Return New Rectangle(x1, y1, x2 - x1, y2 - y1)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                ' After logging, the function falls through and returns an empty Rectangle.
                MsgShow(ex, "27005", "", "")
            End Try
        End Function

        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            ' Turns the rectangle into two corner points first, so (100,0,-30,10) has corners at x
            ' 100 and 70 and comes out as (70,0,30,10).
            Return GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function

    End Class

    ''' <summary>
    ''' A plain value holder for a property grid; it does no drawing of its own.
    ''' </summary>
    <Serializable()> _
    Public Class DrawProperty

        Private _Width As Double
        Dim _Height As Double
        Dim _imagepath As String = ""
        Dim _Name As String = "未命名"
        Private _IsSystem As Integer
        Private _BackColor As Color = Color.White
        Private _Types As Integer
        ''' <summary>
        ''' Stored in VB boolean style (-1 or 0) by the IsPrintBackImg setter, but starts as 1,
        ''' which the getter also reads as 1.
        ''' </summary>
        Dim _IsPBackImg As Integer = 1
        <BrowsableAttribute(True)> _
         <DisplayNameAttribute("名称"), _
                                       CategoryAttribute("显示")> _
        Public Property FName() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property


        <Description("设置对象宽度")> _
         <DisplayNameAttribute("宽度"), _
                                       CategoryAttribute("大小"), BrowsableAttribute(True)> _
        Public Property FWidth() As Double
            Get
                Return _Width
            End Get
            Set(ByVal value As Double)
                _Width = value
            End Set
        End Property

        <Description("设置对象高度")> _
        <CategoryAttribute("大小"), _
        BrowsableAttribute(True), _
        DisplayNameAttribute("高度")> _
        Public Property FHeight() As Double
            Get
                Return _Height
            End Get
            Set(ByVal value As Double)
                _Height = value
            End Set
        End Property

        <CategoryAttribute("显示"), DisplayNameAttribute("预设格式"), BrowsableAttribute(False)> _
        <TypeConverter(GetType(PropertyGridIsSystemNoteItem))> _
        Public Property IsSystem() As Integer
            Get
                Return _IsSystem
            End Get
            Set(ByVal value As Integer)
                _IsSystem = value
            End Set
        End Property

        <DisplayNameAttribute("类型"), CategoryAttribute("显示"), BrowsableAttribute(True)> _
        <TypeConverter(GetType(PropertyGridBackTypeItem))> _
        Public Property Types() As Integer
            Get
                Return _Types
            End Get
            Set(ByVal value As Integer)
                _Types = value
            End Set
        End Property
        '设置对象背景颜色 
        <BrowsableAttribute(True), CategoryAttribute("显示"), DisplayNameAttribute("背景颜色")> _
        Public Property BackColors() As Color
            Get
                Return Me._BackColor
            End Get
            Set(ByVal value As Color)
                Me._BackColor = value
            End Set
        End Property

        <BrowsableAttribute(True), DescriptionAttribute("选择图像"), CategoryAttribute("显示"), DisplayNameAttribute("背景图"), EditorAttribute(GetType(PropertyGridFileItem), GetType(UITypeEditor))> _
        Public Property ImagePath() As String
            Get
                Return _imagepath
            End Get
            Set(ByVal value As String)
                _imagepath = value
            End Set
        End Property

        <BrowsableAttribute(True), TypeConverter(GetType(PropertyGridBoolItem)), CategoryAttribute("显示"), DisplayNameAttribute("打印背景")> _
        Public Property IsPrintBackImg() As Integer
            Get
                ' Any stored value other than -1 reads as 1, and -1 reads as 0.
                Return IIf(_IsPBackImg = -1, 0, 1)
            End Get
            Set(ByVal value As Integer)
                ' IIf yields a Boolean that becomes an Integer, so setting 0 stores True (-1) and
                ' reads back 0, while any other value stores False (0) and reads back 1.
                _IsPBackImg = IIf(value = 0, True, False)
            End Set
        End Property
    End Class
End Namespace
