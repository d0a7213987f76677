' Draws a rectangle item by pressing and dragging on the designer. OnMouseDown adds a 10 by 10
' DrawRectangle, records the press point and names the item. OnMouseMove drags a handle of
' designer.Items(0), chosen from the pointer's position relative to that point. OnMouseUp leaves
' the release to ToolBase.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 矩形
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("矩形", "rectangle.png", Order:=2)> _
    Public Class ToolRectangle
        Inherits ToolBase
        ''' <summary>
        ''' 标记点击的第一个点
        ''' </summary>
        ''' <remarks></remarks>
        Dim x As Integer
        Dim y As Integer
        ''' <summary>
        ''' ToolCursor is not set here, so OnMouseMove applies whatever value ToolBase holds.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                Dim rect = New DrawRectangle(e.X, e.Y, 10, 10)
                Me.AddNewObject(designer, rect)
                x = e.X : y = e.Y
                ' The GID and FName are set after the item is already in the designer, through the
                ' same rect reference.
                Dim pro As New MyGuid
                rect.GID = pro.NewGuid
                rect.FName = rect.ControlName
            Catch ex As Exception
                ' Failures here are only logged, with no message shown to the user.
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            End Try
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
                    designer.Items(0).MoveHandleTo(pt, xyz)
                    designer.Refresh()
                End If
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "39001")
            End Try
        End Sub
        Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' No GID or FName is reassigned on release; both were set in OnMouseDown.
            MyBase.OnMouseUp(designer, e)
        End Sub

    End Class
End Namespace
