Option Strict On
Public Class SetControlFocus
    Dim Fctrl() As Windows.Forms.Control
    Dim index As Integer

    ''' <summary>
    ''' cunt sets the fixed capacity, so adding more controls than that makes AddControl throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub New(ByVal cunt As Integer)
        If cunt < 1 Then Throw New Exception
        index = 0
        ReDim Fctrl(cunt - 1)
    End Sub

    Public Sub AddControl(ByVal ctrl As Windows.Forms.Control)
        Fctrl(index) = ctrl
        index += 1
        AddHandler ctrl.KeyDown, AddressOf MoveFocus
    End Sub

    Private Sub MoveFocus(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim se As Windows.Forms.Control = CType(sender, Windows.Forms.Control)
        Dim thisIndex As Integer
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Return, Windows.Forms.Keys.Right
                ' Enter or Right moves to the next control and wraps from the last one added back
                ' to the first, so with 3 controls index 2 goes to 0.
                thisIndex = Array.IndexOf(Fctrl, se)
                thisIndex = (thisIndex + 1) Mod index
                Fctrl(thisIndex).Focus()
            Case Windows.Forms.Keys.Left
                thisIndex = Array.IndexOf(Fctrl, se)
                ' VB Mod keeps the sign, so pressing Left on the first control gives -1 and the
                ' focus stays where it is.
                thisIndex = (thisIndex - 1) Mod Fctrl.Length
                If thisIndex >= 0 Then Fctrl(thisIndex).Focus()
        End Select

    End Sub


End Class
