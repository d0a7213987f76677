Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' val is untyped and converted to Boolean at run time. True gives the transparent look; False
    ''' gives white value fields and grey captions.
    ''' </summary>
    Private Sub colorshow(ByVal val)
        If val Then
            ' The panel is made transparent too, so the transparent labels show whatever lies
            ' behind it.
            Me.BackColor = Color.Transparent
            Me.lblShowDay.BackColor = Color.Transparent
            Me.lblShowMonth.BackColor = Color.Transparent
            Me.lblShowYear.BackColor = Color.Transparent
            Me.lblYear.BackColor = Color.Transparent
            Me.lblMonth.BackColor = Color.Transparent
            Me.lblDay.BackColor = Color.Transparent
        Else
            Me.lblShowDay.BackColor = Color.White
            Me.lblShowMonth.BackColor = Color.White
            Me.lblShowYear.BackColor = Color.White
            Me.lblYear.BackColor = Color.Gray
            Me.lblMonth.BackColor = Color.Gray
            Me.lblDay.BackColor = Color.Gray
        End If
    End Sub
End Class
