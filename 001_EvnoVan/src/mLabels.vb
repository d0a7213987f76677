' Provides a user control that shows text in an inner label over a faint background, with an
' optional black border whose dash style can be chosen. Property setters push their values
' straight into the label or the shared pen, and the helpers they call repaint, so the visible
' state follows each assignment. OnPaint and the Resize handler both reshape the same Rect field,
' which the border and fill use. A click on the label is passed on to listeners through the
' MonthCalVisible event.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Text.Encoding
Imports System.Drawing
Imports System.Math
Imports CommonClass
Public Class mLabels

#Region "控件属性"
    Public GY As String

    ''' <summary>
    ''' Shared pen: sborder sets its colour, LineDashStyle sets its dash pattern, and OnPaint sets
    ''' its width to 2 before drawing.
    ''' </summary>
    Private LinePen As Pen = New Pen(Color.Black)
    ''' <summary>
    ''' Border and fill area: Load seeds it from the control size, Resize sets it to the size minus
    ''' 2, and OnPaint resets it to (1,1) with the size minus 3.
    ''' </summary>
    Private Rect As Rectangle
    Private textValue As String = ""
    ''' <summary>
    ''' Set only by sborder, and it starts False, so no border is drawn until IsBorders is set to
    ''' showsingle.
    ''' </summary>
    Private borderCanShow As Boolean
    Private showalpha As Boolean
    Private _LineType As LTypes
    ''' <summary>
    ''' Read by showlocation as two digits, row then column (0 top or left, 1 middle or center, 2
    ''' bottom or right); 1 &amp; 1 concatenates to "11", which means middle center.
    ''' </summary>
    Private _LAlign As String = 1 & 1
    Private borderstype As System.Enum = borders.none
    Private _IsLock As Boolean = False
    Private _GID As String = ""

    Enum borders
        showsingle
        none
    End Enum

    Enum LTypes
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum

    Private Enum AlignH
        Left
        Center
        Right
    End Enum

    Private Enum AlignV
        Top
        Minddle
        Bottom
    End Enum

    Public Event MonthCalVisible As EventHandler
    Private _Name As String = ""
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored copy, so text written straight to lblMylabel is not seen here.
    ''' </summary>
    Public Property LabText() As String
        Get
            Return textValue
        End Get
        Set(ByVal value As String)
            textValue = value
            Me.lblMylabel.Text = value
        End Set
    End Property

    Public Property LabFont() As Font
        Get
            Return Me.lblMylabel.Font
        End Get
        Set(ByVal value As Font)
            Me.lblMylabel.Font = value
        End Set
    End Property

    Public Property LabAlign() As String
        Get
            Return _LAlign
        End Get
        Set(ByVal value As String)
            ' Unrecognised codes are stored but leave the label's TextAlign unchanged, because
            ' showlocation has no Case Else.
            _LAlign = value
            showlocation(value)
        End Set
    End Property

    Private _IsPrint As Boolean = True
    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property


    Public Property IsBorders() As borders
        Get
            Return CType(borderstype, borders)
        End Get
        Set(ByVal value As borders)
            borderstype = value
            sborder(value)
        End Set

    End Property

    Public Property LineType() As LTypes
        Get
            Return _LineType
        End Get
        Set(ByVal value As LTypes)
            _LineType = value
            LineDashStyle(_LineType)
        End Set
    End Property
#End Region

#Region "画边框"
    ''' <summary>
    ''' Takes the borders value as its Integer: 0 (showsingle) shows a black border, and 1 (none)
    ''' hides it and makes the pen transparent; any other value only repaints.
    ''' </summary>
    Private Sub sborder(ByVal str As Integer)
        Select Case str
            Case 0
                Me.borderCanShow = True
                LinePen.Color = Color.Black
            Case 1
                Me.borderCanShow = False
                LinePen.Color = Color.Transparent
        End Select
        Refresh()
    End Sub
#End Region

#Region "标签名称位置"
    ''' <summary>
    ''' Example: "02" matches the 0 &amp; 2 case and gives TopRight, and "21" gives BottomCenter.
    ''' </summary>
    Private Sub showlocation(ByVal V As String)
        Select Case V
            Case ((1 & 1))

                Me.lblMylabel.TextAlign = ContentAlignment.MiddleCenter
            Case ((1 & 0))

                Me.lblMylabel.TextAlign = ContentAlignment.MiddleLeft
            Case ((1 & 2))

                Me.lblMylabel.TextAlign = ContentAlignment.MiddleRight
            Case ((0 & 0))

                Me.lblMylabel.TextAlign = ContentAlignment.TopLeft
            Case ((0 & 1))

                Me.lblMylabel.TextAlign = ContentAlignment.TopCenter
            Case ((0 & 2))

                Me.lblMylabel.TextAlign = ContentAlignment.TopRight
            Case ((2 & 0))

                Me.lblMylabel.TextAlign = ContentAlignment.BottomLeft
            Case ((2 & 1))

                Me.lblMylabel.TextAlign = ContentAlignment.BottomCenter
            Case ((2 & 2))

                Me.lblMylabel.TextAlign = ContentAlignment.BottomRight
        End Select
    End Sub
#End Region

#Region "线条样式"
    Private Sub LineDashStyle(ByVal L As LTypes)
        Select Case L
            Case LTypes.Solid
                LinePen.DashStyle = Drawing2D.DashStyle.Solid
            Case LTypes.Dash
                LinePen.DashStyle = Drawing2D.DashStyle.Dash
            Case LTypes.Dot
                LinePen.DashStyle = Drawing2D.DashStyle.Dot
            Case LTypes.DashDot
                LinePen.DashStyle = Drawing2D.DashStyle.DashDot
            Case LTypes.DashDotDot
                LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
        End Select
        Refresh()
    End Sub
#End Region

#Region "控件初始化"
    Private Sub mLabels_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Alpha 60 over the RGB of Color.Transparent gives a faint backdrop rather than an opaque
        ' one.
        Me.BackColor = Color.FromArgb(60, Color.Transparent)
        Rect.Size = Size

    End Sub
    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property
#End Region

#Region "重绘--双缓冲"
    ''' <summary>
    ''' Draws the border using Rect as the last Resize or paint left it, then resets Rect and fills
    ''' it; for a 100x40 control the fill covers 97x37 pixels from (1,1).
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            If showalpha Then
                If borderCanShow = True Then
                    LinePen.Width = 2
                    e.Graphics.DrawRectangle(LinePen, Rect)
                End If
                Dim br As New SolidBrush(Color.Transparent)
                Rect.Width = Width - 3
                Rect.Height = Height - 3
                Rect.Location = New Point(1, 1)
                e.Graphics.FillRectangle(br, Rect)
            Else
                If borderCanShow = True Then
                    LinePen.Width = 2
                    e.Graphics.DrawRectangle(LinePen, Rect)
                End If
                Using br As New SolidBrush(Color.White)
                Rect.Width = Width - 3
                Rect.Height = Height - 3
                Rect.Location = New Point(1, 1)
                e.Graphics.FillRectangle(br, Rect)
                End Using
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "12001", "", "")
        End Try
    End Sub
#End Region

#Region "重置大小"
    Private Sub mLabels_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Example: resizing to 100x40 sets Rect to 98x38, and Refresh forces the repaint that
            ' then applies the paint-time inset.
            Rect.Width = Width - 2
            Rect.Height = Height - 2
            Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "12002", "", "")
        End Try

    End Sub

#End Region

#Region "label单击事件"
    Private Sub lblMylabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMylabel.Click
        RaiseEvent MonthCalVisible(sender, e)
    End Sub
#End Region

End Class
