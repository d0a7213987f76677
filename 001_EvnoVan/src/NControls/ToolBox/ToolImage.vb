' Lets the user draw an image item on the designer by pressing, dragging and releasing the left
' button. OnMouseDown adds a 10 by 10 DrawImage at the pointer and keeps the press point in x and
' y. OnMouseMove drags a handle of designer.Items(0) to the pointer. OnMouseUp gives each selected
' item a new GID and copies its ControlName into FName.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 图片
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("图片", "Picture.png", Order:=5)> _
    Public Class ToolImage
        Inherits ToolBase
        Dim resizeObject As DrawItemBase
        ''' <summary>
        ''' Press point saved by OnMouseDown and read by OnMouseMove; both stay 0 until the first
        ''' press.
        ''' </summary>
        Dim x As Integer
        Dim y As Integer
        Public Sub New()
            Me.ToolCursor = Cursors.Cross
        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Me.AddNewObject(designer, New DrawImage(e.X, e.Y, 10, 10))
            x = e.X : y = e.Y
        End Sub
        Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                designer.Cursor = ToolCursor
                If (e.Button = MouseButtons.Left) Then
                    Dim pt As New Point(e.X, e.Y)
                    Dim xyz As Integer = 0
                    ' The handle number depends on where the pointer lies around the press point.
                    ' With a press at (100,100) and the pointer at (60,140), the result is 6. A
                    ' pointer level with the press point on either axis leaves 0.
                    If x > e.X AndAlso y > e.Y Then xyz = 1
                    If x > e.X AndAlso y < e.Y Then xyz = 6
                    If x < e.X AndAlso y < e.Y Then xyz = 8
                    If x < e.X AndAlso y > e.Y Then xyz = 3
                    designer.Items(0).MoveHandleTo(pt, xyz)
                    designer.Refresh()
                End If

            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                ' The error is logged first and then shown with this code; the rest of the Try
                ' body is skipped for this move.
                CommonClass.ModCommon.MsgShow(ex, "37001")
            End Try
        End Sub
        Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                Dim DataCount As Integer = designer.Items.SelectionCount
                Dim i As Integer = 0
                If DataCount >= 0 Then
                    Do While (i < DataCount)
                        Dim pro As New MyGuid
                        resizeObject = designer.Items.GetSelectItem(i)
                        Dim A = DrawImage.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawImage).Rectangle)
                        Dim resizeLine As DrawImage = CType(resizeObject, DrawImage)
                        resizeLine.GID = pro.NewGuid
                        resizeLine.FName = resizeObject.ControlName
                        i = Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                    Loop
                End If
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "37002")
            End Try
        End Sub
    End Class
End Namespace
