''' <summary>
''' Clickable note tile made of a picture and a name label. A click on either part raises
''' SelectNote, and hovering over either part switches the cursor and label colour. The constructor
''' keeps the display name in the label's Text, the path in its Tag and the id in its Name, and the
''' click handlers read these back as the event's three arguments.
''' </summary>
Public Class aNote
    '选择事件
    Public Event SelectNote(ByVal Notepath As String, ByVal Notename As String, ByVal FGuid As String)
    ''' <summary>
    ''' Label colour when the pointer is away; mOnColor replaces it while hovering.
    ''' </summary>
    Dim mDefaultColor As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 78, 152)
    Dim mOnColor As System.Drawing.Color = System.Drawing.Color.OrangeRed
    Dim mSelectColor As System.Drawing.Color = System.Drawing.Color.OrangeRed
    Public Sub New(ByVal img As Image, ByVal strNoteName As String, ByVal NotePath As String, ByVal FGuid As String)
        MyBase.New()
        Me.InitializeComponent()

        Me.NoteName.Text = strNoteName

        Me.NoteName.Tag = NotePath
        Me.NoteName.Name = FGuid
        ' With no image, the picture box keeps whatever image it already shows.
        If img Is Nothing Then
            Return
        Else
            Me.NoteImg.Image = img
        End If
    End Sub

    Private Sub NoteImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteImg.Click
        ' Passes the label text, then the stored path, then the id, in that order.
        RaiseEvent SelectNote(Me.NoteName.Text, CStr(Me.NoteName.Tag), Me.NoteName.Name)
    End Sub

    Private Sub NoteName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteName.Click
        RaiseEvent SelectNote(Me.NoteName.Text, CStr(Me.NoteName.Tag), Me.NoteName.Name)
    End Sub

    Private Sub NoteImg_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteImg.MouseEnter
        Me.Cursor = Cursors.Hand
        Me.NoteName.ForeColor = mOnColor
    End Sub

    Private Sub NoteImg_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteImg.MouseLeave
        Me.Cursor = Cursors.Default
        Me.NoteName.ForeColor = mDefaultColor
    End Sub

    Private Sub NoteName_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteName.MouseEnter
        Me.Cursor = Cursors.Hand
        Me.NoteName.ForeColor = mOnColor
    End Sub

    Private Sub NoteName_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoteName.MouseLeave
        Me.Cursor = Cursors.Default
        Me.NoteName.ForeColor = mDefaultColor
    End Sub

    Private Sub aNote_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Keeps the label 95 pixels narrower than the tile: at a width of 300 the label
            ' becomes 205.
            NoteName.Width = Me.Width - 95
        Catch ex As Exception

        End Try

    End Sub
End Class
