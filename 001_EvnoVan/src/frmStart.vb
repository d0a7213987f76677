' Splash form that shows the start bitmap from the ini folder, sizes itself to that bitmap, and
' overlays a transparent yellow label on the picture whose text callers set through Info.
Partial Public Class frmStart
    Dim aLabel As New Label()

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        On Error Resume Next
        Dim fd As IO.FileInfo
        Dim BmpName As String = Fun.AppPath() & "..\ini\start.bmp"
        fd = New IO.FileInfo(BmpName)
        If fd.Exists Then
            Dim beijing As New Bitmap(BmpName)
            pctStart.Image = beijing
            Me.Size = New Size(beijing.Width, beijing.Height)
        End If

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

    End Sub

    Private Sub frmStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With Me.aLabel
                .Location = New Point(152, 144)
                .AutoSize = True
                .BackColor = Color.Transparent
                .ForeColor = Color.FromArgb(254, 242, 1)
            End With

            ' Parenting the label to the picture box lets its transparent background show the
            ' image.
            Me.pctStart.Controls.Add(Me.aLabel)
        Catch ex As Exception

        End Try

    End Sub

    Public WriteOnly Property Info() As String
        Set(ByVal Value As String)
            ' Text set before Load is kept and appears once the label is added.
            aLabel.Text = Value
        End Set
    End Property


End Class
