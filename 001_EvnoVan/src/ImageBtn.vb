''' <summary>
''' The picture buttons of frmMainUI's left bar (and its scroll arrows), reachable by name. Clicking
''' one makes it the Selected button; setting Selected raises Click with the new and the previous
''' button, so the menu and the bar switch panels the same way. ControlArray.vb is the same pattern.
''' </summary>
Public Class ImageBtn
    Public Event Click(ByVal sender As PictureBox, ByVal perSelected As PictureBox)
    Public Event MouseEnter(ByVal sender As PictureBox, ByVal e As System.EventArgs)
    Public Event MouseMove(ByVal sender As PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseLeave(ByVal sender As PictureBox, ByVal e As System.EventArgs)

    Dim Controls As New Collection
    Dim mSelected As PictureBox = Nothing

    Public Sub add(ByVal aPictureBox As PictureBox)
        Controls.Add(aPictureBox, aPictureBox.Name)
        AddHandler aPictureBox.Click, AddressOf Control_Click
        AddHandler aPictureBox.MouseEnter, AddressOf Control_MouseEnter
        AddHandler aPictureBox.MouseMove, AddressOf Control_MouseMove
        AddHandler aPictureBox.MouseLeave, AddressOf Control_MouseLeave
    End Sub

    Default Public ReadOnly Property Item(ByVal Name As String) As PictureBox
        Get
            Try
                Item = Controls(Name)
            Catch ex As Exception
                Item = Nothing
            End Try
        End Get
    End Property

    Public Property Selected() As PictureBox
        Get
            Return mSelected
        End Get
        Set(ByVal value As PictureBox)
            If value Is Nothing Then Exit Property
            Dim perSelected As PictureBox = mSelected
            mSelected = value
            RaiseEvent Click(value, perSelected)
        End Set
    End Property

    ''' <summary>Top of the highest button.</summary>
    Public ReadOnly Property Top() As Integer
        Get
            Dim t As Integer = Integer.MaxValue
            For Each c As PictureBox In Controls
                t = Math.Min(t, c.Top)
            Next
            Return IIf(Controls.Count = 0, 0, t)
        End Get
    End Property

    ''' <summary>From the top of the highest button to the bottom of the lowest.</summary>
    Public ReadOnly Property Height() As Integer
        Get
            Dim b As Integer = 0
            For Each c As PictureBox In Controls
                b = Math.Max(b, c.Bottom)
            Next
            Return IIf(Controls.Count = 0, 0, b - Me.Top)
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Dim w As Integer = 0
            For Each c As PictureBox In Controls
                w = Math.Max(w, c.Width)
            Next
            Return w
        End Get
    End Property

    Private Sub Control_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Selected = CType(sender, PictureBox)
    End Sub
    Private Sub Control_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MouseEnter(CType(sender, PictureBox), e)
    End Sub
    Private Sub Control_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseMove(CType(sender, PictureBox), e)
    End Sub
    Private Sub Control_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MouseLeave(CType(sender, PictureBox), e)
    End Sub
End Class
