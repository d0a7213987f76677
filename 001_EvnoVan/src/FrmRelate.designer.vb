Partial Class FrmRelate
    Inherits System.Windows.Forms.Form

    Private _relateNoteID As String
    Public Property RelateNoteID() As String
        Get
            Return Me._relateNoteID
        End Get
        Set(ByVal value As String)
            Me._relateNoteID = value
        End Set
    End Property

    Private _NoteName As String
    Public Property NoteName() As String
        Get
            Return Me._NoteName
        End Get
        Set(ByVal vNewValue As String)
            Me._NoteName = vNewValue
        End Set
    End Property

    Private _FilePath As String
    Public Property FilePath() As String
        Get
            Return Me._FilePath
        End Get
        Set(ByVal vNewValue As String)
            Me._FilePath = vNewValue
        End Set
    End Property

    Private lstLeft As Integer
    Private lstTop As Integer
    Private lstWidth As Integer
    Private lstHeight As Integer
    Public Property _lstLeft() As Integer
        Get
            Return lstLeft
        End Get
        Set(ByVal Value As Integer)
            lstLeft = Value
        End Set
    End Property
    Public Property _lstTop() As Integer
        Get
            Return lstTop
        End Get
        Set(ByVal Value As Integer)
            lstTop = Value
        End Set
    End Property
    Public Property _lstWidth() As Integer
        Get
            Return lstWidth
        End Get
        Set(ByVal Value As Integer)
            lstWidth = Value
        End Set
    End Property
    Public Property _lstHeight() As Integer
        Get
            Return lstHeight
        End Get
        Set(ByVal Value As Integer)
            lstHeight = Value
        End Set
    End Property

    Private _Gid As String
    Public Property _ControlGid() As String
        Get
            Return _Gid
        End Get
        Set(ByVal value As String)
            _Gid = value
        End Set
    End Property

End Class
