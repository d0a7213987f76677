Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 日期(工具箱第 4 位；录入时为 Dates 控件)
    ''' </summary>
    <Tool("日期", "Date.png", Order:=4)> _
    Public Class ToolDate
        Inherits ToolBase
        ''' <summary>
        ''' The press position of the current drag, kept so OnMouseMove can tell which way the
        ''' pointer has gone from it.
        ''' </summary>
        Dim x As Integer
        Dim y As Integer
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' The new object starts as a 10x10 box at the press point. AddNewObject names it,
            ' selects it, adds it and captures the mouse.
            Me.AddNewObject(designer, New DrawDate(e.X, e.Y, 10, 10))
            x = e.X : y = e.Y
        End Sub
        Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                designer.Cursor = ToolCursor
                If (e.Button = MouseButtons.Left) Then
                    ' The handle number follows the drag direction from the press point: up-left
                    ' gives 1, up-right 3, down-left 6 and down-right 8. When the pointer is level
                    ' with the press point on either axis, xyz stays 0.
                    Dim xyz As Integer = 0
                    If x > e.X AndAlso y > e.Y Then xyz = 1
                    If x > e.X AndAlso y < e.Y Then xyz = 6
                    If x < e.X AndAlso y < e.Y Then xyz = 8
                    If x < e.X AndAlso y > e.Y Then xyz = 3
                    designer.Items(0).MoveHandleTo(New Point(e.X, e.Y), xyz)
                    designer.Refresh()
                End If
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "34001")
            End Try
        End Sub
        ''' <summary>新日期对象取得编号，名称同控件名。</summary>
        Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                ' CType throws if Items(0) is not a DrawDate. The exception is then logged and
                ' shown, and the remaining steps are skipped.
                Dim it As DrawDate = CType(designer.Items(0), DrawDate)
                ' The object is normalised here because this override replaces the base OnMouseUp
                ' instead of calling it.
                it.Normalize()
                it.GID = New MyGuid().NewGuid
                it.FName = it.ControlName
                designer.AttachControl(it)
            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "34002")
            End Try
        End Sub
    End Class
End Namespace
