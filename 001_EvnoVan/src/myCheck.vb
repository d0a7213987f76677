' Provides a user control that acts as a check box by showing a tick character in its inner label.
' The checked state lives in StyleChoose. signStyle writes it and redraws the label through
' chooseStyle, Load applies it again once the control exists, and a label click toggles it when
' canEdit is False. The grouping, print and lock properties only store their values.
Imports System.Windows.Forms
Public Class myCheck
#Region "定义属性"

    Public GY As String

    Dim linePen As New Pen(Color.Black)
    ''' <summary>
    ''' Gates the click toggle: clicks change the tick only while this is False.
    ''' </summary>
    Public canEdit As Boolean = True

    Private StyleChoose As Boolean = False
    Private _IsLock As Boolean = False
    Private _IsPrint As Boolean = True
    Private _IsPrintBorder As Boolean = False
    Private _Name As String = ""
    Private _CheckGroup As String = ""
    Private _GID As String = ""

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
    Public Property signStyle() As Boolean
        Get
            Return StyleChoose
        End Get
        Set(ByVal value As Boolean)
            ' Stores the state first, then chooseStyle shows "√" for True or clears the label for
            ' False.
            StyleChoose = value
            chooseStyle(value)
        End Set
    End Property
    Public Property CheckGroup() As String
        Get
            Return _CheckGroup
        End Get
        Set(ByVal value As String)
            _CheckGroup = value
        End Set
    End Property

    ''' <summary>
    ''' 增加打印选项
    ''' </summary>
    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    ''' <summary>
    ''' 增加控件锁定
    ''' </summary>
    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property

    ''' <summary>
    ''' 是否打印边框
    ''' </summary>
    Public Property IsPrintBorder() As Boolean
        Get
            Return _IsPrintBorder
        End Get
        Set(ByVal value As Boolean)
            _IsPrintBorder = value
        End Set
    End Property


#End Region
#Region "样式选择"
    Private Sub chooseStyle(ByVal s As Boolean)
        If s = True Then
            Me.lblmylabel.Text = ("√")
        Else : Me.lblmylabel.Text = ("")
        End If
    End Sub
#End Region
#Region "重写负载"
    Private Sub myCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.FromArgb(60, Color.Transparent)
        ' Assigning the property its own field runs chooseStyle, so the label text matches the
        ' stored state when the control loads.
        signStyle = StyleChoose
    End Sub
#End Region

#Region "勾选"
    Private Sub lblmylabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmylabel.Click
        ' Example: with canEdit False, a click on an empty label writes "√" and sets StyleChoose
        ' to True, and a second click clears both.
        If Me.canEdit = False Then
            ' The toggle writes the label text and StyleChoose together, so signStyle returns
            ' the new value after a click.
            If lblmylabel.Text = "√" Then
                lblmylabel.Text = ""
                StyleChoose = False
            Else
                lblmylabel.Text = "√"
                StyleChoose = True
            End If
        End If
    End Sub
#End Region

End Class
