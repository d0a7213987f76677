' Builds closed GraphicsPath outlines of a rectangle with rounded corners: all four corners, only
' the top two, or only the bottom two. Each method reads the rectangle's edges, doubles the radius
' to get the side of the square that bounds each corner arc, and traces the outline clockwise,
' mixing arcs and straight edges. On an exception, each method logs it, shows a message with its
' own code, and returns the path as built so far. The caller receives a new path on every call.
Namespace NControls
Friend NotInheritable Class GraphicsTools

    ''' <summary>
    ''' The private constructor stops instances from being created, so the class is used only
    ''' through its shared functions.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' 获取矩形画图元素
    ''' </summary>
    ''' <param name="rectangle">矩形区域</param>
    ''' <param name="radius">半径(凸起尺寸)</param>
    Public Shared Function CreateRoundRectangle(ByVal rectangle As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        Dim graphicsPath As New Drawing2D.GraphicsPath()

        Try
            Dim left As Integer = rectangle.Left
            Dim top As Integer = rectangle.Top
            Dim width As Integer = rectangle.Width
            Dim height As Integer = rectangle.Height
            ' Each corner arc is drawn inside a square whose side is twice the radius. For
            ' example, a rectangle at (10,20) sized 100x50 with radius 5 gives side 10, so the
            ' top-left arc box is (10,20,10,10).
            Dim diameter As Integer = radius << 1
            ' GDI+ measures angles clockwise from the positive x-axis, so starting at 180 and
            ' sweeping 90 bends from the left edge up to the top edge.
            graphicsPath.AddArc(left, top, diameter, diameter, 180F, 90F)
            ' In the example, the top edge runs from (15,20) to (105,20), between the two arc
            ' tangent points.
            graphicsPath.AddLine(left + radius, top, left + width - radius, top)
            graphicsPath.AddArc(left + width - diameter, top, diameter, diameter, 270F, 90F)
            graphicsPath.AddLine(left + width, top + radius, left + width, top + height - radius)
            ' Starting at 0 and sweeping 90 turns from the right edge down to the bottom edge,
            ' giving the bottom-right corner.
            graphicsPath.AddArc(left + width - diameter, top + height - diameter, diameter, diameter, 0F, 90F)
            graphicsPath.AddLine(left + width - radius, top + height, left + radius, top + height)
            graphicsPath.AddArc(left, top + height - diameter, diameter, diameter, 90F, 90F)
            graphicsPath.AddLine(left, top + height - radius, left, top + radius)
            ' Closes the outline by joining the last point back to the start of the first arc.
            graphicsPath.CloseFigure()
            Return graphicsPath
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "42001", "", "")

            ' Returns the partly built path instead of Nothing, so callers always get a path
            ' object.
            Return graphicsPath
        End Try

    End Function

    ''' <summary>
    ''' 获取矩形上部分画图元素
    ''' </summary>
    ''' <param name="rectangle">矩形区域</param>
    ''' <param name="radius">半径(凸起尺寸)</param>
    Public Shared Function CreateTopRoundRectangle(ByVal rectangle As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        Dim graphicsPath As New Drawing2D.GraphicsPath()

        Try
            Dim left As Integer = rectangle.Left
            Dim top As Integer = rectangle.Top
            Dim width As Integer = rectangle.Width
            Dim height As Integer = rectangle.Height
            Dim diameter As Integer = radius << 1
            graphicsPath.AddArc(left, top, diameter, diameter, 180F, 90F)
            graphicsPath.AddLine(left + radius, top, left + width - radius, top)
            graphicsPath.AddArc(left + width - diameter, top, diameter, diameter, 270F, 90F)
            ' The right edge runs straight to the bottom corner, so the bottom corners stay
            ' square.
            graphicsPath.AddLine(left + width, top + radius, left + width, top + height)
            graphicsPath.AddLine(left + width, top + height, left, top + height)
            graphicsPath.AddLine(left, top + height, left, top + radius)
            graphicsPath.CloseFigure()
            Return graphicsPath
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "42002", "", "")

            Return graphicsPath
        End Try

    End Function

    ''' <summary>
    ''' 获取矩形下部分画图元素
    ''' </summary>
    ''' <param name="rectangle">矩形区域</param>
    ''' <param name="radius">半径(凸起尺寸)</param>
    Public Shared Function CreateBottomRoundRectangle(ByVal rectangle As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        Dim graphicsPath As New Drawing2D.GraphicsPath()

        Try
            Dim left As Integer = rectangle.Left
            Dim top As Integer = rectangle.Top
            Dim width As Integer = rectangle.Width
            Dim height As Integer = rectangle.Height
            Dim diameter As Integer = radius << 1
            ' The top edge spans the full width with no arc, so both top corners stay square.
            graphicsPath.AddLine(left, top, left + width, top)
            graphicsPath.AddLine(left + width, top, left + width, top + height - radius)
            graphicsPath.AddArc(left + width - diameter, top + height - diameter, diameter, diameter, 0F, 90F)
            graphicsPath.AddLine(left + width - radius, top + height, left + radius, top + height)
            graphicsPath.AddArc(left, top + height - diameter, diameter, diameter, 90F, 90F)
            graphicsPath.AddLine(left, top + height - radius, left, top)
            graphicsPath.CloseFigure()
            Return graphicsPath
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "42003", "", "")


            ' Returns whatever was added before the failure, as the other two functions do.
            Return graphicsPath
        End Try


    End Function

End Class
End Namespace
