''' <summary>
''' Lets the user resize the control by dragging its bottom edge. A mouse move within 7 pixels of
''' the bottom sets bMouseIn and the SizeNS cursor, or SizeNWSE in the rightmost 15 pixels. A mouse
''' down there sets bResize until mouse up. While both flags are set, height follows e.Y and, with
''' the corner cursor, width follows e.X, never below MinSize. Setting MinSize also resizes the
''' control.
''' </summary>
Public Class UListBox

    Public Sub New()
        MyBase.New()

        'Windows 窗体设计器需要此调用。
        InitializeComponent()

    End Sub

    Private bResize As Boolean
    Private bMouseIn As Boolean

    Private mMinSize As Size

    Public Property MinSize() As Size
        Get
            Return mMinSize
        End Get
        Set(ByVal Value As System.Drawing.Size)
            Me.Size = Value
            mMinSize = Value
        End Set
    End Property

    Private Sub UListBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If bMouseIn And bResize Then
            If e.Y >= mMinSize.Height Then
                Me.Height = e.Y
            End If
            If Me.Cursor Is Cursors.SizeNWSE Then
                If e.X >= mMinSize.Width Then
                    Me.Width = e.X
                End If
            End If
        End If

        If e.Y <= Me.Height - 7 Then
            bMouseIn = False
            Me.Cursor = Cursors.Default
        Else
            bMouseIn = True
            If e.X > Me.Width - 15 Then
                Me.Cursor = Cursors.SizeNWSE
            Else
                Me.Cursor = Cursors.SizeNS
            End If
        End If

    End Sub

    Private Sub UListBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If bMouseIn Then
            bResize = True
        End If
    End Sub

    Private Sub UListBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        bResize = False
    End Sub

End Class
