' Adds a DrawsEdit item to the designer with a press, drag and release. OnMouseDown creates a 10
' by 10 DrawsEdit at the pointer and saves the press point in x and y. While the left button is
' held, OnMouseMove moves a handle of designer.Items(0) toward the pointer. OnMouseUp assigns a
' new GID to every selected item and uses its ControlName as FName.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 分隔编辑框
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("分隔框", "Split.png", Order:=10)> _
    Public Class ToolsEdit
        Inherits ToolBase
        Dim resizeObject As DrawItemBase
        Dim x As Integer
        Dim y As Integer
        ''' <summary>
        ''' The constructor leaves ToolCursor untouched, so the cursor set in OnMouseMove is the one
        ''' ToolBase provides.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Me.AddNewObject(designer, New DrawsEdit(e.X, e.Y, 10, 10))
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
                    designer.Items(0).MoveHandleTo(pt, xyz)
                    designer.Refresh()
                End If

            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "40001")
            End Try
        End Sub
        Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                Dim DataCount As Integer = designer.Items.SelectionCount
                Dim i As Integer = 0
                ' A count of 0 leaves the loop unrun, and nothing changes on release.
                If DataCount >= 0 Then
                    Do While (i < DataCount)
                        Dim pro As New MyGuid
                        resizeObject = designer.Items.GetSelectItem(i)
                        ' Reading designer.Items.Item(0) as DrawsEdit throws when the first item
                        ' is some other type. This ends the loop early through the Catch with code
                        ' 40002.
                        Dim A = DrawsEdit.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawsEdit).Rectangle)
                        Dim resizeLine As DrawsEdit = CType(resizeObject, DrawsEdit)
                        resizeLine.GID = pro.NewGuid
                        resizeLine.FName = resizeObject.ControlName
                        i = Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                    Loop
                End If

            Catch ex As Exception
                CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                CommonClass.ModCommon.MsgShow(ex, "40002")
            End Try
        End Sub
    End Class
End Namespace
