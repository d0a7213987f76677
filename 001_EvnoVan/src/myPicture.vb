''' <summary>
''' Wraps a picture box whose background image comes from a file path and whose layout follows an
''' imgLocation value. GID, FName, IsLock and IsPrint only store what callers set. A successful
''' ImgPath set forces Stretch layout, so ImgLoc must be set after ImgPath for a Center or Tile
''' choice to hold. A click on the picture box is passed on as MonthCalVisible, with the picture box
''' as sender.
''' </summary>
Public Class myPicture

#Region "定义变量"
    Public Enum imgLocation As Integer
        Center = 0
        Tile = 1
        Stretch = 2
    End Enum
    ''' <summary>
    ''' Holds an imgLocation value; until ImgLoc is set it is 0 (Center), and no layout has been
    ''' applied to the picture box yet.
    ''' </summary>
    Private nimgLoc As Integer                  '位置存值
    Private nimgPath As String = ""             '图片存储路径
    Private _Image As Image       '背景图片
    Private _GID As String = "" '编号
    Private _IsLock As Boolean = False          '是否锁定
    Private _Name As String = ""                '文件名
    Event MonthCalVisible As EventHandler
    Private _IsPrint As Boolean = True                '属性 是否允许打印

#End Region

#Region "属性"
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(value As String)
            _GID = value
        End Set
    End Property

    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property
    ''' <summary>
    ''' 锁定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal Value As Boolean)
            _IsLock = Value
        End Set
    End Property
    ''' <summary>
    ''' 背景图片位置
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ImgLoc() As imgLocation
        Get
            Return nimgLoc
        End Get
        Set(ByVal Value As imgLocation)
            nimgLoc = Value
            ' Applies the layout at once; a later successful ImgPath set overwrites it with
            ' Stretch.
            backimglocation(Value)
        End Set
    End Property
    ''' <summary>
    ''' 背景图片存储路径
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ImgPath() As String
        Get
            Return nimgPath
        End Get
        Set(ByVal Value As String)
            nimgPath = Value
            ' An empty or missing path is still stored and returned by the getter, but the
            ' previous image stays on screen.
            If nimgPath = "" Then Exit Property
            If IO.File.Exists(nimgPath) Then
                Dim oldImage As Image = _Image
                ' Image.FromFile keeps the file locked until the image is disposed; the old image
                ' is disposed only after the picture box has switched to the new one.
                _Image = Image.FromFile(nimgPath)
                Me.pbMypictureBox.BackgroundImage = _Image
                If oldImage IsNot Nothing Then oldImage.Dispose()
                pbMypictureBox.BackgroundImageLayout = ImageLayout.Stretch
            End If
        End Set
    End Property
    ''' <summary>
    ''' 返回背景图片
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BackImage() As Image
        Get
            ' This is the displayed instance, which the next successful ImgPath load disposes, so
            ' callers should not hold it past that.
            Return _Image
        End Get
    End Property
#End Region

#Region "函数"
    Private Sub backimglocation(ByVal str As imgLocation)
        ' Values outside the three members leave the layout unchanged.
        Select Case str
            Case imgLocation.Center
                pbMypictureBox.BackgroundImageLayout = ImageLayout.Center
            Case imgLocation.Tile
                pbMypictureBox.BackgroundImageLayout = ImageLayout.Tile
            Case imgLocation.Stretch
                pbMypictureBox.BackgroundImageLayout = ImageLayout.Stretch
        End Select
    End Sub
#End Region

#Region "事件"

    Private Sub myPicture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' WinForms throws when a transparent BackColor is set on a control whose style does not
        ' support it; this line lets that error pass.
        On Error Resume Next
        ' Alpha 60 combined with the RGB of Color.Transparent.
        Me.BackColor = Color.FromArgb(60, Color.Transparent)
    End Sub

    Private Sub pbMypictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbMypictureBox.Click
        ' Forwards the picture box as sender, not this control.
        RaiseEvent MonthCalVisible(sender, e)
    End Sub

#End Region


End Class
