' Binds a date item on a report design surface to a `Dates` control and handles its editing.
' Position and size are kept twice: as doubles edited in the property grid, and as the pixel
' rectangle `m_rectangle` used for drawing, hit testing, handles and moves. `ControlProperty`
' converts the doubles into the rectangle and pushes every display setting into the control.
' `Draw` converts the rectangle back into the doubles while the item is selected, so each side
' follows the other's latest change. Most geometry changes apply only when `Locked` equals 1, and
' `InEdit` turns off handles, outlines, moves and rubber-band selection.
Imports System.Runtime.Serialization
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Namespace NControls.DrawItem
    <Serializable()> _
    Partial Public Class DrawDate
        Inherits DrawItemBase
        Implements ISerializable

#Region "属性"

        ''' <summary>
        ''' Pixel bounds shared by every geometry method. The `Rectangle` property normalizes on the
        ''' way in and out, but direct writes from the constructors, `SetRectangle`, `Move` and the
        ''' alignment methods store values as given.
        ''' </summary>
        Private m_rectangle As Rectangle

        ''' <summary>
        ''' Position and size in the units that `Fun.CM_Pixel` takes with 96 as its second argument.
        ''' `ControlProperty` turns them into `m_rectangle`, and `Draw` rewrites them from
        ''' `m_rectangle`.
        ''' </summary>
        Dim _x As Double
        Dim _y As Double
        Dim _width As Double
        Dim _height As Double
        Dim _Name As String = ""
        ''' <summary>
        ''' Integer codes picked through the grid converters and copied unchanged into the control's
        ''' `dateformat`, `datemode` and `tagmode`.
        ''' </summary>
        Dim _DateFormat As Integer
        Dim _DateMode As Integer
        Dim _TagMode As Integer
        Dim _ShowTag As Boolean = True
        Dim _ShowBorder As Boolean = True
        ''' <summary>
        ''' While True, `HandleCount` is 0, `Draw` skips the selection decorations, `IntersectsWith`
        ''' returns False and `Move` does nothing.
        ''' </summary>
        Public InEdit As Boolean = False
        ''' <summary>
        ''' Parsed in `ControlProperty`, and reset to this same default string when that parsing
        ''' fails.
        ''' </summary>
        Dim _Fonts As String = "宋体,9pt"
        Dim _IsNotValue As Boolean = False
        Dim _Gid As String = ""
        Dim _FExpression As String = ""

        ''' <summary>
        ''' Both accessors normalize, so a rectangle set as (50,50,-20,10) reads back as
        ''' (30,50,20,10).
        ''' </summary>
        <Browsable(False)> _
         <DisplayName("位置")> _
         Public Property Rectangle() As Rectangle
            Get
                Return GetNormalizedRectangle(m_rectangle)
            End Get
            Set(ByVal Value As Rectangle)
                m_rectangle = GetNormalizedRectangle(Value)
            End Set
        End Property
        ''' <summary>
        ''' Overwritten with `ControlName` on every `ControlProperty` call, so a value set here
        ''' lasts only until the next call.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("名称")> _
         <Browsable(False)> _
        Public Property FName() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Overrides Property GID() As String
            Get
                Return _Gid
            End Get
            Set(ByVal Value As String)
                _Gid = Value
            End Set
        End Property


        ''' <summary>
        ''' Grid edits change only `_x`. The pixel rectangle follows at the next `ControlProperty`
        ''' call, which reads these doubles.
        ''' </summary>
        <DisplayName("左边距")> _
        <Category("位置")> _
        Public Property FLeft() As Double
            Get
                Return _x
            End Get
            Set(ByVal Value As Double)
                _x = Value
            End Set
        End Property
        <DisplayName("上边距")> _
          <Category("位置")> _
        Public Property FTop() As Double
            Get
                Return _y
            End Get
            Set(ByVal Value As Double)
                _y = Value
            End Set
        End Property

        <Category("位置")> _
        <DisplayName("宽度")> _
        Public Property FWidth() As Double
            Get
                Return _width
            End Get
            Set(ByVal Value As Double)
                _width = Value
            End Set
        End Property
        <DisplayName("高度")> _
          <Category("位置")> _
        Public Property FHeight() As Double
            Get
                Return _height
            End Get
            Set(ByVal Value As Double)
                _height = Value
            End Set
        End Property

        <TypeConverter(GetType(PropertyGridDateFormatItem))> _
        <Category("显示")> _
        <DisplayName("日期格式")> _
        Public Property DateFormat() As Integer
            Get
                Return _DateFormat
            End Get
            Set(ByVal Value As Integer)
                _DateFormat = Value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridDateModeItem))> _
       <Category("显示")> _
       <DisplayName("日期类型")> _
        Public Property DateMode() As Integer
            Get
                Return _DateMode
            End Get
            Set(ByVal Value As Integer)
                _DateMode = Value
            End Set
        End Property
        <TypeConverter(GetType(PropertyGridTagModItem))> _
       <Category("显示")> _
       <DisplayName("标签格式")> _
        Public Property TagMode() As Integer
            Get
                Return _TagMode
            End Get
            Set(ByVal Value As Integer)
                _TagMode = Value
            End Set
        End Property
        ''' <summary>
        ''' The integer mapping is inverted: 0 means shown and 1 means hidden. Any nonzero value
        ''' hides, so setting 2 stores False and then reads back as 1.
        ''' </summary>
        <Category("显示")> _
        <DisplayName("显示标签")> _
        <TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property ShowTag() As Integer
            Get
                Return IIf(_ShowTag, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _ShowTag = IIf(Value = 0, True, False)
            End Set
        End Property
        ''' <summary>
        ''' Same inverted 0/1 mapping as `ShowTag`. `ControlProperty` passes this integer through
        ''' `Fun.bNes` before handing it to the control.
        ''' </summary>
        <DisplayName("显示边框")> _
         <Category("显示")> _
          <TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property IsShowBorder() As Integer
            Get
                Return IIf(_ShowBorder, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _ShowBorder = IIf(Value = 0, True, False)
            End Set
        End Property
        ''' <summary>
        ''' Expected form is "name,size plus a two-character unit" with an optional third part
        ''' "Style=…". See the parsing in `ControlProperty`.
        ''' </summary>
        <DisplayName("字体")> _
            <Category("显示")> _
            <Editor(GetType(PropertyGridFontItem), GetType(System.Drawing.Design.UITypeEditor))> _
       Public Property FFont() As String
            Get
                Return _Fonts
            End Get
            Set(ByVal Value As String)
                _Fonts = Value
            End Set
        End Property
        ''' <summary>
        ''' Same inverted 0/1 mapping as `ShowTag`.
        ''' </summary>
        <TypeConverter(GetType(PropertyGridBoolItem))> _
          <DisplayName("默认空值")> _
          <Category("杂项")> _
        Public Property FIsNotValue() As Integer
            Get
                Return IIf(_IsNotValue, 0, 1)
            End Get
            Set(ByVal Value As Integer)
                _IsNotValue = IIf(Value = 0, True, False)
            End Set
        End Property
        <DisplayName("表达式")> _
              <Category("杂项")> _
        <Editor(GetType(PropertyGridDateExpressionItem), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property FExpression() As String
            Get
                Return _FExpression
            End Get
            Set(ByVal Value As String)
                _FExpression = Value
            End Set
        End Property
#End Region
        ''' <summary>
        ''' Fixed type name "Date", whatever `FName` holds.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Date"
            End Get
        End Property
        Public Overrides ReadOnly Property IconImage() As System.Drawing.Image
            Get
                Return GetIconImage("rectangle.png")
            End Get
        End Property
        ''' <summary>
        ''' Rebuilds the pixel bounds from the grid values, then copies every display setting into
        ''' the given `Dates` control while keeping its label layout. Errors are logged and
        ''' reported, not thrown.
        ''' </summary>
        Public Overrides Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
            Try
                ' Done before the null check, so even without a control the bounds follow the grid
                ' values. All four values go through the same conversion with 96.
                m_rectangle.X = Fun.CM_Pixel(_x, 96)
                m_rectangle.Y = Fun.CM_Pixel(_y, 96)
                m_rectangle.Width = Fun.CM_Pixel(_width, 96)
                m_rectangle.Height = Fun.CM_Pixel(_height, 96)
                FName = ControlName
                ' With no control, only the bounds and `FName` are updated.
                If g Is Nothing Then
                    Exit Sub
                End If
                ' Any control that is not a `Dates` fails this conversion. The outer `Catch` logs
                ' and reports it.
                Dim G1 As Dates = g
                With G1
                    ' The label widths and X positions are captured before the setters below run,
                    ' then re-applied afterwards, so the layout after the call matches the one
                    ' before.
                    Dim s1 As Integer = .lblShowYear.Width
                    Dim l1 As Integer = .lblYear.Location.X
                    Dim s2 As Integer = .lblShowMonth.Width
                    Dim l2 As Integer = .lblMonth.Location.X
                    Dim s3 As Integer = .lblShowDay.Width
                    .dateformat = _DateFormat
                    .datemode = _DateMode
                    .tagmode = _TagMode
                    .FName = ControlName
                    ' `ShowTag` goes over as the stored Boolean. The integer-backed settings below
                    ' are passed through `Fun.bNes` instead.
                    .showtag = _ShowTag
                    .bordershow = Fun.bNes(IsShowBorder)
                    .FExpression = _FExpression
                    .IsLock = Fun.bNes(Locked)
                    .IsPrint = Fun.bNes(IsPrint)
                    Dim FF As New Font("宋体", 9)
                    Dim arr() As String
                    Try
                        ' The font string is read as "name,size+2-char unit,Style=...". For
                        ' example, "Arial,12pt,Style=Bold" gives size 12 and Bold. A string with
                        ' no third part, such as the default "宋体,9pt", gets the Regular style.
                        arr = _Fonts.Split(",")
                        ' `Mid` drops the last two characters, so "12pt" gives "12", which is
                        ' converted to `Single`. A string with no comma makes `arr(1)` throw, and
                        ' a non-numeric size fails the conversion. Both land in the `Catch` below.
                        Dim FSize As Single = Mid(arr(1), 1, Len(arr(1)) - 2)
                        Dim FFStyle As FontStyle
                        ' A third part matching none of these cases leaves `FFStyle` at its
                        ' default of 0, which is `FontStyle.Regular`.
                        Select Case If(arr.Length > 2, arr(2), "")
                            Case "Style=Bold"
                                FFStyle = FontStyle.Bold
                            Case "Style=Italic"
                                FFStyle = FontStyle.Italic
                            Case "Style=Regular"
                                FFStyle = FontStyle.Regular
                            Case "Style=Strikeout"
                                FFStyle = FontStyle.Strikeout
                            Case "Style=Underline"
                                FFStyle = FontStyle.Underline
                        End Select
                        FF = New Font(arr(0), FSize, FFStyle)
                    Catch ex As Exception
                        CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                        FF = New Font("宋体", 9)
                        _Fonts = "宋体,9pt"
                    End Try
                    .FFonts = FF
                    .FIsNotValue = Fun.bNes(FIsNotValue)
                    ' The year value label gets its old width back. The month value label then
                    ' starts at the year tag's right edge: with the year tag at X 40 and 20 wide,
                    ' it starts at 60. The day value label follows the same way after the month
                    ' tag.
                    .lblShowYear.Width = s1
                    .lblYear.Location = New Point(l1, 0)
                    .lblShowMonth.Location = New Point(l1 + .lblYear.Width, 0)
                    .lblShowMonth.Width = s2
                    .lblMonth.Location = New Point(l2, 0)
                    .lblShowDay.Location = New Point(l2 + .lblMonth.Width, 0)
                    .lblShowDay.Width = s3
                End With
                G1 = Nothing
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18006")
            End Try
        End Sub
        ''' <summary>
        ''' Stores the bounds as given, without normalizing. `_x`, `_y`, `_width` and `_height` stay
        ''' at 0 until `Draw` fills them.
        ''' </summary>
        Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
            Me.m_rectangle.X = x
            Me.m_rectangle.Y = y
            Me.m_rectangle.Width = w
            Me.m_rectangle.Height = h
        End Sub
        ''' <summary>
        ''' Draws only the selection decorations, and only when not in edit mode, selected, and with
        ''' a transparent fill. Otherwise nothing is painted here.
        ''' </summary>
        Public Overrides Sub Draw(ByVal g As Graphics)
            Try
                If InEdit = False AndAlso Me.Selected AndAlso FillColor = Color.Transparent Then
                    Using sb As New SolidBrush(Color.FromArgb(60, Color.SkyBlue))
                        Using bbp As New Pen(Color.Black)
                            bbp.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                            bbp.DashPattern = New Single() {3, 3}
                            ' Dashed guide lines run from the top and left edges of the surface to
                            ' the item's top-left corner.
                            g.DrawLine(bbp, 0, Me.Rectangle.Y, Me.Rectangle.X, Me.Rectangle.Y)
                            g.DrawLine(bbp, Me.Rectangle.X, 0, Me.Rectangle.X, Me.Rectangle.Y)
                            Dim f As Font = New Font("Verdana", 7)
                            Dim fh As Integer = f.Height
                            Dim p As Point
                            ' The position label goes below the item when there is no room above
                            ' it. For example, with Y = 10 and font height 12, it is drawn at the
                            ' bottom edge plus 2. Otherwise it sits `fh` + 5 above the top edge.
                            If Me.Rectangle.Y < fh Then
                                p = New Point(Me.Rectangle.X, Me.Rectangle.Y + Me.Rectangle.Height + 2)
                            Else
                                p = New Point(Me.Rectangle.X + 2, Me.Rectangle.Y - fh - 5)
                            End If
                            g.DrawString(String.Format("[X:{0} Y:{1}][W:{2} H:{3}]", Fun.Pixel_CM(Me.Rectangle.X, 96), Fun.Pixel_CM(Me.Rectangle.Y, 96), Fun.Pixel_CM(Me.Rectangle.Width, 96), Fun.Pixel_CM(Me.Rectangle.Height, 96)), f, Brushes.Blue, p)
                            f.Dispose()
                            ' Keeps the grid values in step with drags and resizes. This is the
                            ' reverse of the conversion in `ControlProperty`.
                            _x = Fun.Pixel_CM(Me.Rectangle.X, 96)
                            _y = Fun.Pixel_CM(Me.Rectangle.Y, 96)
                            _width = Fun.Pixel_CM(Me.Rectangle.Width, 96)
                            _height = Fun.Pixel_CM(Me.Rectangle.Height, 96)
                            Dim penDot As New Pen(Color.Black, 1)
                            penDot.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                            ' Two dotted outlines are drawn: one padded 3 pixels on every side,
                            ' and one on the exact bounds.
                            g.DrawRectangle(penDot, Me.m_rectangle.X - 3, Me.m_rectangle.Y - 3, Me.m_rectangle.Width + 6, Me.m_rectangle.Height + 6)
                            g.DrawRectangle(penDot, Me.m_rectangle.X, Me.m_rectangle.Y, Me.m_rectangle.Width, Me.m_rectangle.Height)
                            bbp.Dispose()
                            penDot.Dispose()
                        End Using
                        sb.Dispose()
                    End Using
                End If
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18001")
            End Try
        End Sub
        ''' <summary>
        ''' Writes the bounds without normalizing. `MoveHandleTo` relies on its own minimum-size
        ''' clamping to keep width and height positive.
        ''' </summary>
        Protected Sub SetRectangle(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            Me.m_rectangle.X = x
            Me.m_rectangle.Y = y
            Me.m_rectangle.Width = width
            Me.m_rectangle.Height = height
        End Sub
        ''' <summary>
        ''' Eight resize handles in normal mode and none in edit mode. This also empties the handle
        ''' loop in `HitTest`.
        ''' </summary>
        Public Overrides ReadOnly Property HandleCount() As Integer
            Get
                If InEdit = False Then
                    Return 8
                Else
                    Return 0
                End If

            End Get
        End Property
        ''' <summary>
        ''' Handles are numbered 1 to 3 along the top (left, middle, right), 4 and 5 on the middle
        ''' of the left and right sides, and 6 to 8 along the bottom. Each is pushed 2 pixels
        ''' outward. For example, for (10,20,100,40), handle 2 is at (60,18). On an exception the
        ''' result is the default point (0,0).
        ''' </summary>
        Public Overrides Function GetHandle(ByVal handleNumber As Integer) As Point
            Try
                Dim handle_width As Integer = 2

                Dim width As Integer = Me.m_rectangle.Width
                Dim hgt As Integer = Me.m_rectangle.Height
                Dim hwid As Integer = width \ 2
                Dim hhgt As Integer = hgt \ 2
                Dim right As Integer = Me.m_rectangle.X + width
                Dim bot As Integer = Me.m_rectangle.Y + hgt

                Dim x As Integer = Me.m_rectangle.X
                Dim y As Integer = Me.m_rectangle.Y
                ' Find the position of the handle.
                Select Case handleNumber
                    Case 1
                        x = Me.m_rectangle.X - handle_width
                        y = Me.m_rectangle.Y - handle_width
                    Case 2
                        x = Me.m_rectangle.X + hwid
                        y = Me.m_rectangle.Y - handle_width
                    Case 3
                        x = right + handle_width
                        y = Me.m_rectangle.Y - handle_width

                    Case 4
                        x = Me.m_rectangle.X - handle_width
                        y = Me.m_rectangle.Y + hhgt
                    Case 5
                        x = right + handle_width
                        y = Me.m_rectangle.Y + hhgt

                    Case 6
                        x = Me.m_rectangle.X - handle_width
                        y = bot + handle_width
                    Case 7
                        x = Me.m_rectangle.X + hwid
                        y = bot + handle_width
                    Case 8
                        x = right + handle_width
                        y = bot + handle_width
                End Select

                Return New Point(x, y)
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18002")
            End Try

        End Function
        ''' <summary>
        ''' Returns a handle number 1 to 8 when the item is selected and the point lies in that
        ''' handle's rectangle. It returns 0 for a point inside the body and -1 for a point outside
        ''' it. Handles are checked first, so they win over the body.
        ''' </summary>
        Public Overrides Function HitTest(ByVal point As Point) As Integer
            Try
                If Me.Selected Then
                    For i As Integer = 1 To Me.HandleCount
                        If Me.GetHandleRectangle(i).Contains(point) Then Return i
                    Next
                End If
                If Me.PointInObject(point) Then Return 0
                Return -1
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18003")
            End Try

        End Function
        Public Overrides Function PointInObject(ByVal point As Point) As Boolean
            Return Me.m_rectangle.Contains(point)
        End Function
        ''' <summary>
        ''' Corner handles get diagonal cursors matching their direction, middle top and bottom get
        ''' vertical, and middle left and right get horizontal. Other numbers keep the default
        ''' cursor.
        ''' </summary>
        Public Overrides Function GetHandleCursor(ByVal handleNumber As Integer) As System.Windows.Forms.Cursor
            Dim handleCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
            Select Case handleNumber
                Case 1
                    handleCursor = System.Windows.Forms.Cursors.SizeNWSE
                Case 2
                    handleCursor = System.Windows.Forms.Cursors.SizeNS
                Case 3
                    handleCursor = System.Windows.Forms.Cursors.SizeNESW
                Case 4
                    handleCursor = System.Windows.Forms.Cursors.SizeWE
                Case 5
                    handleCursor = System.Windows.Forms.Cursors.SizeWE
                Case 6
                    handleCursor = System.Windows.Forms.Cursors.SizeNESW
                Case 7
                    handleCursor = System.Windows.Forms.Cursors.SizeNS
                Case 8
                    handleCursor = System.Windows.Forms.Cursors.SizeNWSE
            End Select
            Return handleCursor
        End Function
        ''' <summary>
        ''' Resizes by dragging one handle while the opposite edges stay fixed. The width never
        ''' drops below `ZW` (90) pixels and the height below `ZH` (20) pixels. When `Locked` is not
        ''' 1, the current bounds are written back unchanged.
        ''' </summary>
        Public Overrides Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
            Try
                Dim xmin, ymin, xmax, ymax As Integer
                Dim ZW As Integer = 90
                Dim ZH As Integer = 20
                Dim rect As Rectangle = Me.Rectangle
                xmin = rect.Left
                xmax = rect.Right
                ymin = rect.Top
                ymax = rect.Bottom
                If Locked = 1 Then
                    Select Case handleIndex
                        Case 1
                            ' Top-left handle with bounds (0,0)-(200,100): dragging to (150,50)
                            ' passes the X limit of 110, so `xmin` becomes 110 and `ymin` becomes
                            ' 50, giving a 90×50 rectangle.
                            If point.X > xmax - ZW Then
                                xmin = xmax - ZW
                                ymin = point.Y
                                If point.Y > ymax - ZH Then
                                    ymin = ymax - ZH
                                End If
                            ElseIf point.Y > ymax - ZH Then
                                ymin = ymax - ZH
                                xmin = point.X
                                If point.X > xmax - ZW Then
                                    xmin = xmax - ZW
                                End If
                            Else
                                xmin = point.X
                                ymin = point.Y
                            End If
                        ' Only the top edge moves, and it stops 20 pixels above the bottom.
                        Case 2
                            If point.Y < ymax - ZH Then
                                ymin = point.Y
                            Else
                                ymin = ymax - ZH
                            End If

                        ' Top-right handle: the right edge stays at least 90 past the left, and
                        ' the top at least 20 above the bottom.
                        Case 3
                            If point.X <= xmin + ZW Then
                                xmax = xmin + ZW
                                ymin = point.Y
                                If point.Y >= ymax - ZH Then
                                    ymin = ymax - ZH
                                End If
                            ElseIf point.Y >= ymax - ZH Then
                                ymin = ymax - ZH
                                xmax = point.X
                                If point.X <= xmin + ZW Then
                                    xmax = xmin + ZW
                                End If
                            Else
                                xmax = point.X
                                ymin = point.Y
                            End If
                        ' Only the left edge moves, and it stops 90 pixels left of the right edge.
                        Case 4
                            If point.X < xmax - ZW Then
                                xmin = point.X
                            Else
                                xmin = xmax - ZW
                            End If
                        ' Only the right edge moves, and it stops 90 pixels right of the left
                        ' edge.
                        Case 5
                            If point.X > xmin + ZW Then
                                xmax = point.X
                            Else
                                xmax = xmin + ZW
                            End If
                        ' Bottom-left handle: the left edge stays at least 90 before the right,
                        ' and the bottom at least 20 below the top.
                        Case 6
                            If point.X >= xmax - ZW Then
                                xmin = xmax - ZW
                                ymax = point.Y
                                If point.Y <= ymin + ZH Then
                                    ymax = ymin + ZH
                                End If
                            ElseIf point.Y <= ymin + ZH Then
                                ymax = ymin + ZH
                                xmin = point.X
                                If point.X >= xmax - ZW Then
                                    xmin = xmax - ZW
                                End If
                            Else
                                xmin = point.X
                                ymax = point.Y
                            End If
                        ' Only the bottom edge moves, and it stops 20 pixels below the top.
                        Case 7
                            If point.Y > ymin + ZH Then
                                ymax = point.Y
                            Else
                                ymax = ymin + ZH
                            End If

                        ' Bottom-right handle: both moving edges are clamped against the fixed
                        ' top-left corner.
                        Case 8
                            If point.X <= xmin + ZW Then
                                xmax = xmin + ZW
                                ymax = point.Y
                                If point.Y <= ymin + ZH Then
                                    ymax = ymin + ZH
                                End If
                            ElseIf point.Y <= ymin + ZH Then
                                ymax = ymin + ZH
                                xmax = point.X
                                If point.X <= xmin + ZW Then
                                    xmax = xmin + ZW
                                End If
                            Else
                                xmax = point.X
                                ymax = point.Y
                            End If
                    End Select
                End If
                ' Width and height come from the clamped edges, so they are at least 90 and 20
                ' whenever a handle case ran.
                Me.SetRectangle(xmin, ymin, xmax - xmin, ymax - ymin)
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18004")
            End Try
        End Sub
        ''' <summary>
        ''' In edit mode the default False is returned, so rubber-band selection skips the item.
        ''' </summary>
        Public Overrides Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
            If InEdit = False Then
                Return selectRect.IntersectsWith(Me.m_rectangle)
            Else
                Dim X As Boolean
                Return X
            End If

        End Function
        ''' <summary>
        ''' Shifts the pixel bounds only. The doubles catch up in the next selected `Draw`.
        ''' </summary>
        Public Overrides Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
            If InEdit = False Then
                If Locked = 1 Then
                    Me.m_rectangle.X = (Me.m_rectangle.X + deltaX)
                    Me.m_rectangle.Y = (Me.m_rectangle.Y + deltaY)
                End If

            End If
        End Sub
        ''' <summary>
        ''' `Rectangle` is a structure, so callers get a copy and cannot change the bounds through
        ''' it.
        ''' </summary>
        Public Overrides Function RectObject() As System.Drawing.Rectangle
            Return Me.m_rectangle
        End Function
        ''' <summary>
        ''' Puts the top edge at the given Y.
        ''' </summary>
        Public Overrides Sub TopLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                Me.m_rectangle.Y = deltaY
            End If
        End Sub
        ''' <summary>
        ''' Puts the bottom edge at the given Y. For example, `deltaY` 200 with height 30 gives Y =
        ''' 170.
        ''' </summary>
        Public Overrides Sub BottomLoc(ByVal deltaY As Integer)
            If Locked = 1 Then
                Me.m_rectangle.Y = deltaY
                Me.m_rectangle.Y = deltaY - Me.m_rectangle.Height
            End If
        End Sub
        Public Overrides Sub LeftLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                Me.m_rectangle.X = deltaX
            End If
        End Sub
        ''' <summary>
        ''' Puts the right edge at the given X. For example, 300 with width 120 gives X = 180.
        ''' </summary>
        Public Overrides Sub RightLoc(ByVal deltaX As Integer)
            If Locked = 1 Then
                Me.m_rectangle.X = deltaX - Me.m_rectangle.Width
            End If
        End Sub
        ''' <summary>
        ''' The alignment methods set size directly, with none of the 90×20 minimum that
        ''' `MoveHandleTo` keeps.
        ''' </summary>
        Public Overrides Sub heightAlign(ByVal height As Integer)
            If Locked = 1 Then
                Me.m_rectangle.Height = height
            End If
        End Sub
        Public Overrides Sub widthAlign(ByVal width As Integer)
            If Locked = 1 Then
                Me.m_rectangle.Width = width
            End If
        End Sub
        Public Overrides Sub AllAlign(ByVal height As Integer, ByVal width As Integer)
            If Locked = 1 Then
                Me.m_rectangle.Width = width
                Me.m_rectangle.Height = height
            End If

        End Sub
        ''' <summary>
        ''' `On Error Resume Next` skips each failing line. With a null control all three lines fail
        ''' silently.
        ''' </summary>
        Public Overrides Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
            On Error Resume Next
            g.Width = Me.m_rectangle.Width
            g.Height = Me.m_rectangle.Height
            g.Location = New Point(Me.m_rectangle.X, Me.m_rectangle.Y)
        End Sub
        ''' <summary>
        ''' Swaps edges so that a negative width or height becomes positive.
        ''' </summary>
        Public Overrides Sub Normalize()
            m_rectangle = GetNormalizedRectangle(m_rectangle)
        End Sub
        ''' <summary>
        ''' Swaps coordinates as needed, so (50,40) and (10,10) give Rectangle(10,10,40,30). On an
        ''' exception the result is an empty rectangle.
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Rectangle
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
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "18005")
            End Try

        End Function
        Public Shared Function GetNormalizedRectangle(ByVal p1 As Point, ByVal p2 As Point) As Rectangle
            Return DrawDate.GetNormalizedRectangle(p1.X, p1.Y, p2.X, p2.Y)
        End Function
        ''' <summary>
        ''' Turns X plus width into a right edge first, so a negative size flips the corner:
        ''' (50,50,-20,10) becomes (30,50,20,10).
        ''' </summary>
        Public Shared Function GetNormalizedRectangle(ByVal r As Rectangle) As Rectangle
            Return DrawDate.GetNormalizedRectangle(r.X, r.Y, r.X + r.Width, r.Y + r.Height)
        End Function
        ''' <summary>
        ''' Only the bounds, pen width, line color and fill color are written. The key names must
        ''' match the reads in the constructor below.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("Rectangle", ((Me.m_rectangle)))
            info.AddValue("PenWidth", Me.LineWidth)
            info.AddValue("LineColor", (Me.LineColor))
            info.AddValue("FillColor", (Me.FillColor))
        End Sub ' GetObjectData

        ''' <summary>
        ''' Restores the four values saved by `GetObjectData`. All other fields keep their declared
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New()
            Me.m_rectangle = CType(info.GetValue("Rectangle", GetType(Rectangle)), Rectangle)
            Me.LineWidth = info.GetInt32("PenWidth")
            Me.LineColor = CType(info.GetValue("LineColor", GetType(Color)), Color)
            Me.FillColor = CType(info.GetValue("FillColor", GetType(Color)), Color)
        End Sub

    End Class
End Namespace
