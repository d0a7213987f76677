' Adds a QR code item to the designer and sizes it by dragging. OnMouseDown creates a 58 by 58
' DrawQRCode with a new GID at the pointer and stores the press point. While the left button is
' down, OnMouseMove moves a handle of designer.Items(0) to the pointer and repaints. OnMouseUp
' stamps a new GID and FName on each selected item. The stored press point ties the first two
' handlers together.
Imports EvnoVan.NControls.DrawItem
Imports CommonClass
Imports System.Drawing.Drawing2D
Imports System.Math
Namespace NControls.ToolBox
    ''' <summary>
    ''' 二维码
    ''' </summary>
    ''' <remarks></remarks>
    <Tool("二维码", "generate.jpeg", Order:=12)> _
    Public Class ToolQRCode
        Inherits ToolBase
        Dim resizeObject As DrawItemBase
        Dim x As Integer
        Dim y As Integer
        Public Sub New()
            Me.ToolCursor = Cursors.Cross
        End Sub
        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' Any error in this handler is ignored and execution carries on with the next
            ' statement, so a failure here is neither logged nor shown.
            On Error Resume Next
            Dim pro As New MyGuid
            Dim QRCode = New DrawQRCode(e.X, e.Y, 58, 58)
            QRCode.GID = pro.NewGuid
            Me.AddNewObject(designer, QRCode)
            x = e.X : y = e.Y
        End Sub
        Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As System.Windows.Forms.MouseEventArgs)
            Try
                designer.Cursor = ToolCursor
                If (e.Button = MouseButtons.Left) Then
                    Dim pt As New Point(e.X, e.Y)
                    Dim xyz As Integer = 0
                    ' Worked case: with a press at (50,50) and the pointer at (80,20), x < e.X and
                    ' y > e.Y, so handle 3 is used.
                    If x > e.X AndAlso y > e.Y Then xyz = 1
                    If x > e.X AndAlso y < e.Y Then xyz = 6
                    If x < e.X AndAlso y < e.Y Then xyz = 8
                    If x < e.X AndAlso y > e.Y Then xyz = 3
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
                        ' Items(0) must be a DrawQRCode for this cast, and so must each selected
                        ' item. Otherwise an InvalidCastException is caught, logged and shown with
                        ' code 41002.
                        Dim A = DrawQRCode.GetNormalizedRectangle(CType(designer.Items.Item(0), DrawQRCode).Rectangle)
                        Dim resizeLine As DrawQRCode = CType(resizeObject, DrawQRCode)
                        resizeLine.GID = pro.NewGuid
                        resizeLine.FName = resizeObject.ControlName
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
