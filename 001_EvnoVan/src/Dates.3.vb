' Private helpers restyle the date display by switching label backgrounds and the border and by
' picking a separator tag. When dateval is set, they redraw through datechoose so a style change
' applies to a date already shown.
Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

    Private Sub colorshow(ByVal val)
        ' True makes the control and all six labels transparent; False gives the lblShow labels
        ' white, the other three gray, and the control a background with alpha 60.
        If val Then
            Me.BackColor = Color.Transparent
            Me.lblShowDay.BackColor = Color.Transparent
            Me.lblShowMonth.BackColor = Color.Transparent
            Me.lblShowYear.BackColor = Color.Transparent
            Me.lblYear.BackColor = Color.Transparent
            Me.lblMonth.BackColor = Color.Transparent
            Me.lblDay.BackColor = Color.Transparent
        Else
            Me.BackColor = Color.FromArgb(60, Color.Transparent)
            Me.lblShowDay.BackColor = Color.White
            Me.lblShowMonth.BackColor = Color.White
            Me.lblShowYear.BackColor = Color.White
            Me.lblYear.BackColor = Color.Gray
            Me.lblMonth.BackColor = Color.Gray
            Me.lblDay.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' 分隔标签样式：0 年月日(lable1)，1 连字符(lable2)，2 斜杠(lable3)；按当前日期组成重新排列。
    ''' </summary>
    Private Sub tagchoose(ByVal val)
        Select Case val
            Case tmode.lianzifu : tagsign = "lable2"
            Case tmode.xiegang : tagsign = "lable3"
            Case Else : tagsign = "lable1"
        End Select
        ' Redraws only once a date exists, so choosing a style before any date is set just stores
        ' tagsign.
        If Not dateval Is Nothing Then datechoose(dateval)
    End Sub

    Private Sub sborder(ByVal val As Boolean)
        Me.BorderStyle = IIf(val, BorderStyle.FixedSingle, BorderStyle.None)
    End Sub

    ''' <summary>显示或隐藏分隔标签(datechoose 按 showtag 处理)，各段保持已设好的宽度和位置(如模板保存的宽度)。</summary>
    Private Sub stag(ByVal val As Boolean)
        If dateval Is Nothing Then Exit Sub
        Dim lbls() As Label = {lblShowYear, lblYear, lblShowMonth, lblMonth, lblShowDay, lblDay}
        ' Bounds are captured before datechoose and restored afterwards, so the redraw can change
        ' tag visibility without losing widths or positions already set.
        Dim keep() As Rectangle = Array.ConvertAll(lbls, Function(l) l.Bounds)
        datechoose(dateval)
        For i As Integer = 0 To lbls.Length - 1
            lbls(i).Bounds = keep(i)
        Next
    End Sub
End Class
