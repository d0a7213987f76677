' Places a text label on the designer. OnMouseDown adds a 10 by 10 DrawText and records the press
' point. While the left button is held, OnMouseMove stretches designer.Items(0) by a handle chosen
' from the drag direction. OnMouseUp gives each selected label a new GID and uses its ControlName
' as both FName and display text. The press point is shared through x and y, so a press must come
' before a drag.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 标签
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("标签", "Font.png", Order:=3)> _
    Public Class ToolText
        Inherits ToolBase
        Dim resizeObject As DrawItemBase
        Dim x As Integer
        Dim y As Integer
        Public Sub New()
            Me.ToolCursor = Cursors.Cross
        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Me.AddNewObject(designer, New DrawText(e.X, e.Y, 10, 10))
            x = e.X : y = e.Y
        End Sub
        Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                designer.Cursor = ToolCursor
                If (e.Button = MouseButtons.Left) Then
                    Dim pt As New Point(e.X, e.Y)
                    Dim xyz As Integer = 0
                    If x > e.X AndAlso y > e.Y Then xyz = 1
                    If x > e.X AndAlso y < e.Y Then xyz = 6
                    If x < e.X AndAlso y < e.Y Then xyz = 8
                    If x < e.X AndAlso y > e.Y Then xyz = 3
                    ' Handle 0 is sent whenever the pointer is exactly level with the press point
                    ' horizontally or vertically.
                    designer.Items(0).MoveHandleTo(pt, xyz)
                    designer.Refresh()
                End If
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "41001")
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
                        Dim A = DrawText.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawText).Rectangle)
                        Dim resizeLine As DrawText = CType(resizeObject, DrawText)
                        resizeLine.GID = pro.NewGuid
                        resizeLine.FName = resizeObject.ControlName
                        ' StrText gets the control name, so a new label first shows its own name.
                        resizeLine.StrText = resizeObject.ControlName
                        ' Repaints after each item so the new StrText is drawn.
                        designer.Refresh()
                        ' From i=0 this is Max(1, 0) = 1, because the increment runs before i - 1
                        ' is read.
                        i = Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                    Loop
                End If

            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "41002")
            End Try
        End Sub
    End Class
End Namespace
