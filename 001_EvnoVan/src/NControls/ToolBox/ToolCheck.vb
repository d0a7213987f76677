Imports CommonClass

Namespace NControls.ToolBox
''' <summary>
''' 检查框
''' </summary>
''' <remarks></remarks>
<Tool("检查框", "CheckBox.png", Order:=6)> _
  Public Class ToolCheck : Inherits ToolBase
    ''' <summary>
    ''' Holds each selected item in turn inside the OnMouseUp loop; no other method here reads it.
    ''' </summary>
    Private resizeObject As DrawItem.DrawItemBase
    ''' <summary>
    ''' Press point saved by OnMouseDown, which OnMouseMove compares against the pointer to choose
    ''' the handle value.
    ''' </summary>
    Private x, y As Integer

    Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As MouseEventArgs)
        Try
            ' Adds a new check item at the pressed point through the base helper. If this throws,
            ' the anchor below keeps the previous press and error 32003 is shown.
            AddNewObject(designer, New DrawItem.DrawCheck(e.X, e.Y, 10, 10))
            x = e.X
            y = e.Y
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "32003")
        End Try
    End Sub

    Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As MouseEventArgs)
        Try
            designer.Cursor = ToolCursor
            If e.Button = MouseButtons.Left Then
                Dim p As New Point(e.X, e.Y)
                Dim iType As Integer = 0
                ' The pointer's quadrant relative to the anchor picks iType. With the anchor at
                ' (100,50): pointer (80,30) gives 1, (80,70) gives 6, (120,70) gives 8 and
                ' (120,30) gives 3. The anchor point itself also gives 3, because equal
                ' coordinates fall to the Else branches.
                If x > e.X Then
                    If y > e.Y Then
                        iType = 1
                    Else
                        iType = 6
                    End If
                Else
                    If y < e.Y Then
                        iType = 8
                    Else
                        iType = 3
                    End If
                End If
                ' Resizes whichever item is at index 0, then repaints so the drag is visible while
                ' it happens.
                designer.Items(0).MoveHandleTo(p, iType)
                designer.Refresh()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "32001")
        End Try
    End Sub


    Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As MouseEventArgs)
        Dim i As Integer
        Dim SelectionCount As Integer
        Try
            SelectionCount = designer.Items.SelectionCount
            ' With an empty selection the loop body never runs.
            For i = 0 To SelectionCount - 1
                Dim iMyGuid As New MyGuid
                resizeObject = designer.Items.GetSelectItem(i)
                Dim newPos As Rectangle = DrawItem.DrawCheck.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawItem.DrawCheck).Rectangle)
                ' Implicit narrowing conversion. A selected item that is not a DrawCheck throws
                ' InvalidCastException and ends the loop with error 32002. Items handled before it
                ' keep their new values.
                Dim NewRec As DrawItem.DrawCheck = resizeObject
                ' Each selected item gets a fresh identifier from its own MyGuid instance, and
                ' FName copies its ControlName.
                NewRec.GID = iMyGuid.NewGuid
                NewRec.FName = resizeObject.ControlName
            Next
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "32002")
        End Try
    End Sub

  End Class
End Namespace
