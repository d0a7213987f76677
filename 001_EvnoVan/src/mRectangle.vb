' Provides a user control that draws a rectangular outline whose colour, dash pattern and
' thickness are set through properties. Each setter changes the one Pen the control owns and
' repaints. Load reapplies the stored colour and width once the control exists, and Resize keeps
' Rect matched to the client area that OnPaint outlines. The pen is disposed along with the
' control.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports CommonClass
Public Class mRectangle
#Region "定义属性"
    Public GY As String

    ''' <summary>
    ''' The only drawing resource here; every style setter changes it in place, and the Disposed
    ''' handler releases it.
    ''' </summary>
    Private LinePen As New Pen(Color.Black)

    ''' <summary>
    ''' Numbered Solid 0, DashDot 1, Dash 2, DashDotDot 3; there is no Dot member, unlike the enum
    ''' of the same name in mLabels.
    ''' </summary>
    Public Enum LTypes
        Solid
        DashDot
        Dash
        DashDotDot
    End Enum

    Public Enum LWidthType
        L1
        L2
        L3
        L4
        L5
        L6
        L7
    End Enum
    Private _LineColor As Color = Color.Black
    ''' <summary>
    ''' Holds the line type as the text of its number, for example "2" for Dash.
    ''' </summary>
    Private _LineType As String
    ''' <summary>
    ''' Starts at 0, which is L1, so Load gives the pen width 2 unless LineWidth was set.
    ''' </summary>
    Private _LineWidth As Integer
    Private _IsLock As Boolean = False
    Private Rect As Rectangle
    Private _GID As String = ""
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
    ''' Round trip: setting Dash stores CStr(2) = "2", and both the getter and the call to
    ''' LineDashSyle turn it back into 2, which is Dash, through CInt.
    ''' </summary>
    Public Property LineType() As LTypes
        Get
            Return CInt(_LineType)
        End Get
        Set(ByVal value As LTypes)
            _LineType = CStr(value)
            LineDashSyle(CInt(_LineType))
        End Set
    End Property

    Public Property LineWidth() As LWidthType
        Get
            Return _LineWidth
        End Get
        Set(ByVal value As LWidthType)
            _LineWidth = value
            LWidth(_LineWidth)
        End Set

    End Property

    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal value As Color)
            ' The colour is kept in the field as well as in the pen so that Load can reapply it.
            _LineColor = value
            LinePen.Color = _LineColor
            Refresh()
        End Set
    End Property

#End Region

#Region "定义线条样式函数"

    Private Sub LineDashSyle(ByVal Type As LTypes)
        Select Case Type
            Case LTypes.Solid
                LinePen.DashStyle = Drawing2D.DashStyle.Solid
            Case LTypes.DashDot
                LinePen.DashStyle = Drawing2D.DashStyle.DashDot
            Case LTypes.Dash
                LinePen.DashStyle = Drawing2D.DashStyle.Dash
            Case LTypes.DashDotDot
                LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
        End Select
        Refresh()
    End Sub

    ''' <summary>
    ''' Width is twice the ordinal plus 2: L1 gives 2, L4 (value 3) gives 8, and L7 gives 14 pixels.
    ''' </summary>
    Private Sub LWidth(ByVal L As LWidthType)
        Select Case L
            Case LWidthType.L1
                LinePen.Width = 2
            Case LWidthType.L2
                LinePen.Width = 4
            Case LWidthType.L3
                LinePen.Width = 6
            Case LWidthType.L4
                LinePen.Width = 8
            Case LWidthType.L5
                LinePen.Width = 10
            Case LWidthType.L6
                LinePen.Width = 12
            Case LWidthType.L7
                LinePen.Width = 14
        End Select
        Refresh()
    End Sub

#End Region

#Region "控件初始化"
    ''' <summary>
    ''' Load applies the current LineColor and LineWidth to the pen.
    ''' </summary>
    Private Sub mRectangle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.FromArgb(60, Color.Transparent)
        LinePen.Color = _LineColor
        ' Rect starts at the full client area, and Resize keeps it there afterwards.
        Me.Rect.Width = ClientSize.Width
        Me.Rect.Height = ClientSize.Height
        LWidth(_LineWidth)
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

#Region "重绘边框"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            ' Rect equals the control's client size, and the pen straddles its edges, so part of
            ' the stroke lies outside the painted area. For example, at width 6 about 3 pixels
            ' show.
            e.Graphics.DrawRectangle(LinePen, Rect) '上下左右拉伸改变
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Paint errors are logged and shown with code 13001 instead of propagating.
            MsgShow(ex, "13001", "", "")
        End Try
    End Sub
#End Region

#Region "重置大小"
    ''' <summary>
    ''' Rect is kept in step with the client size so the outline follows stretching in any direction.
    ''' </summary>
    Private Sub mRectangle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Rect.Size = Me.ClientSize
        Refresh()
    End Sub

    Private Sub mRectangle_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LinePen.Dispose()
    End Sub
#End Region

End Class
