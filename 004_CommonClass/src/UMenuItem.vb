''' <summary>
''' Extends the WinForms MenuItem with a read-only Name fixed at construction and a string Tag kept
''' in a local field; both hide the base members, and one constructor also sets the base Shortcut.
''' </summary>
Public Class UMenuItem
    Inherits System.Windows.Forms.MenuItem

    Private mName As String = ""
    Private mTag As String = ""

    Sub New()

    End Sub

    Sub New(ByVal name As String)
        mName = name
    End Sub

    Sub New(ByVal name As String, ByVal shortkey As System.Windows.Forms.Shortcut)
        mName = name
        MyBase.Shortcut = shortkey
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal value As String)
            mTag = value
        End Set
    End Property
End Class
