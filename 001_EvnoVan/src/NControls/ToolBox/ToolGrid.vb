Imports CommonClass
Imports System.Drawing.Drawing2D

Namespace NControls.ToolBox
''' <summary>
''' 表格
''' </summary>
''' <remarks></remarks>
<Tool("表格", "rectangle.png", Order:=12)> _
  Public Class ToolGrid : Inherits ToolBase
    ''' <summary>
    ''' Press coordinates that OnMouseMove uses to decide the drag direction.
    ''' </summary>
    Private x, y As Integer

    Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As MouseEventArgs)
        Try
            Dim Guid As MyGuid
            ' Lab keeps a reference so the identifier can be set after the item has been added.
            Dim Lab As New DrawItem.DrawGrid(e.X, e.Y, 10, 10)
            AddNewObject(designer, Lab)
            x = e.X
            y = e.Y
            Guid = New MyGuid
            ' The grid gets its identifier as soon as it is created, not in OnMouseUp as the other
            ' tools do.
            Lab.GID = Guid.NewGuid
        Catch ex As Exception
            ' Failures in this handler are only logged; no message is shown.
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As MouseEventArgs)
        Try
            designer.Cursor = ToolCursor
            If e.Button = MouseButtons.Left Then
                Dim p As New Point(e.X, e.Y)
                Dim iType As Integer = 0
                ' Example: with the anchor at (10,10) and the pointer at (5,20), x > e.X is true
                ' and y > e.Y is false, giving 6.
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
                ' Moves a handle of the item at index 0 to the pointer and redraws.
                designer.Items(0).MoveHandleTo(p, iType)
                designer.Refresh()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "39001")
        End Try
    End Sub

    Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As MouseEventArgs)
        ' Mouse-up handling is left to ToolBase, so no per-selection identifier or FName update
        ' happens here.
        MyBase.OnMouseUp(designer, e)
    End Sub
End Class
End Namespace
