' Wait window whose label text can be set and is read back trimmed, plus a settable thread
' reference.
Imports System.Threading
Public Class FrmWait
    Property mThreatState As Thread
    Property mShowText() As String
        Get
            Return Me.lblShow.Text.Trim
        End Get
        Set(ByVal value As String)
            Me.lblShow.Text = value
        End Set
    End Property
End Class
