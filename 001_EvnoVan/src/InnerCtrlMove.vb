''' <summary>
''' 让日期控件里的分隔标签(年、月)可以用鼠标左右拖动，位置限制在 minX 到 maxX 之间。
''' 拖动结束后的宽度调整由 Dates 自己的 MouseUp 处理。
''' </summary>
Public Class InnerCtrlMove
    Private WithEvents mCtrl As Control
    Private mDownX As Integer
    Private mDragging As Boolean
    Public minX As Integer
    Public maxX As Integer

    Public Sub New(ByVal ctrl As Control)
        mCtrl = ctrl
    End Sub

    Private Sub mCtrl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtrl.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        mDownX = e.X
        mDragging = True
    End Sub

    Private Sub mCtrl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtrl.MouseMove
        If Not mDragging Then Exit Sub
        ' e.X is measured on the label, which moves with it, so adding the offset from the press
        ' point keeps that point under the cursor: Left 50, pressed at 10, now at 15 gives 55.
        Dim x As Integer = mCtrl.Left + e.X - mDownX
        If x < minX Then x = minX
        ' The upper bound is checked last, so it wins if minX is larger than maxX.
        If x > maxX Then x = maxX
        mCtrl.Left = x
    End Sub

    Private Sub mCtrl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtrl.MouseUp
        mDragging = False
    End Sub
End Class
