' Creates a password box on the designer with a press, drag and release gesture. OnMouseDown
' builds a 10 by 10 DrawPassWord, gives it a GID before adding it and records the press point.
' OnMouseMove resizes designer.Items(0) through a handle picked from the drag direction, and
' OnMouseUp walks the current selection. The fields x and y carry the press point from the first
' handler to the second.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Namespace NControls.ToolBox
    ''' <summary>
    ''' 密码框
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("密码框", "password.png", Order:=11)> _
    Public Class ToolPassWord
        Inherits ToolBase
        Dim resizeObject As DrawItemBase
        Dim x As Integer
        Dim y As Integer
        Public Sub New()
            Me.ToolCursor = Cursors.Cross
        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Dim pro As New MyGuid
            Dim PassWord = New DrawPassWord(e.X, e.Y, 10, 10)
            ' OnMouseUp gives each selected item another new GID, which replaces this one for a
            ' box that is selected at release.
            PassWord.GID = pro.NewGuid
            Me.AddNewObject(designer, PassWord)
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
                    ' Always targets index 0 of designer.Items, not the PassWord object built in
                    ' OnMouseDown.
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
                        Dim A = DrawPassWord.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawPassWord).Rectangle)
                        ' Every selected item is cast to DrawPassWord. A selected item of another
                        ' type throws here and goes to the Catch, which stops the loop for the
                        ' remaining items.
                        Dim resizeLine As DrawPassWord = CType(resizeObject, DrawPassWord)
                        resizeLine.GID = pro.NewGuid
                        resizeLine.FName = resizeObject.ControlName
                        ' Interlocked.Increment updates i and returns the new value before i - 1
                        ' is evaluated, so from i=2 the call gives Max(3, 2) = 3, one step per
                        ' pass.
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
