Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports CommonClass
Imports EvnoVan.NControls
Imports EvnoVan.NControls.DrawItem
Imports EvnoVan.NControls.ToolBox

Public Class DesignerTests

    Private Shared Sub Mouse(ByVal tool As ToolBase, ByVal d As Designer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        tool.OnMouseDown(d, New MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0))
        tool.OnMouseMove(d, New MouseEventArgs(MouseButtons.Left, 0, x2, y2, 0))
        tool.OnMouseUp(d, New MouseEventArgs(MouseButtons.Left, 1, x2, y2, 0))
    End Sub

    ' A label is dragged out with its tool, then the pointer moves it by its body and resizes it by
    ' its bottom-right handle; a press outside every item hits nothing.
    <Fact>
    Public Sub PlaceMoveAndResizeAnItem()
        Using d As New Designer
            Mouse(New ToolText, d, 10, 20, 110, 60)
            Dim it As DrawItemBase = d.Items(0)
            Assert.Equal(New Rectangle(10, 20, 100, 40), it.RectObject())
            Assert.Equal("Label1", it.ControlName)
            Dim sel As New ToolSelector
            Mouse(sel, d, 50, 40, 60, 50)
            Assert.Equal(New Rectangle(20, 30, 100, 40), it.RectObject())
            Assert.Equal(8, it.HitTest(New Point(122, 72)))
            Mouse(sel, d, 122, 72, 150, 90)
            Assert.Equal(New Rectangle(20, 30, 130, 60), it.RectObject())
            Assert.Equal(-1, it.HitTest(New Point(300, 300)))
        End Using
    End Sub

    ' A handle is never dragged past the opposite edge (at least 10 pixels stay), and a locked item
    ' neither moves nor resizes.
    <Fact>
    Public Sub HandleMovesKeepMinimumSizeAndRespectLock()
        Dim it As New DrawText(10, 20, 100, 40)
        it.MoveHandleTo(New Point(200, 25), 1)
        Assert.Equal(New Rectangle(100, 25, 10, 35), it.RectObject())
        it.Locked = 0
        it.Move(5, 5)
        it.MoveHandleTo(New Point(300, 300), 8)
        Assert.Equal(New Rectangle(100, 25, 10, 35), it.RectObject())
    End Sub

    ' A layout saved to S_PartProperty of a template file reads back the same: positions, names,
    ' types and the properties set in the grid.
    <Fact>
    Public Sub LayoutSurvivesSaveAndReload()
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Dim work As String = Path.Combine(Path.GetTempPath(), "evnovan_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
        Dim file As String = Path.Combine(work, "测试.EvnoVan")
        System.IO.File.Copy(Path.Combine(root, "ini", "ini.db"), file)
        Assert.True(ModCommon.OpenConnections(file, ModCommon.ConnType.Template))
        ModCommon.ExecuteQuerys("Insert Into S_Base (FNoteID,FNoteName,FWidth,FHeight,FType,FBackColor,FIsSystem,FImgID,FImgTypeID,FIsPBackImg) Values ('T1','测试',600,300,0,-1,0,0,1,1)", ModCommon.ConnType.Template, False)
        Using host As New Form, ds As New DocumentSpace
            host.Controls.Add(ds)
            host.Show()
            ds.LoadControls()
            Mouse(New ToolText, ds.designer1, 10, 20, 110, 60)
            CType(ds.designer1.Items(0), DrawText).StrText = "收款人"
            Mouse(New ToolCurrency, ds.designer1, 200, 20, 400, 60)
            CType(ds.designer1.Items(0), DrawCurrency).MinDigit = 13
            Mouse(New ToolCheck, ds.designer1, 10, 100, 30, 120)
            Mouse(New ToolDate, ds.designer1, 250, 100, 450, 130)
            ' The date's three parts and their captions fill the drawn width.
            Dim dc As Control = ds.designer1.FindItem("Date1").selectControls
            Assert.Equal(200, {"lblShowYear", "lblYear", "lblShowMonth", "lblMonth", "lblShowDay", "lblDay"}.Sum(Function(n) dc.Controls(n).Width))
            Assert.True(ds.SaveNotes())
        End Using
        Using ds As New DocumentSpace
            ds.LoadControls()
            Assert.Equal(4, ds.designer1.Items.Count)
            Dim lab As DrawText = ds.designer1.FindItem("Label1")
            Assert.Equal(New Rectangle(10, 20, 100, 40), lab.RectObject())
            Assert.Equal("收款人", lab.StrText)
            Assert.Equal(13, CType(ds.designer1.FindItem("Currency1"), DrawCurrency).MinDigit)
            Assert.Equal("Check", ds.designer1.FindItem("Check1").Name)
            Assert.Equal(New Rectangle(250, 100, 200, 30), ds.designer1.FindItem("Date1").RectObject())
            Assert.False(ds.designer1.ChangeFlage)
        End Using
        ModCommon.CloseTempConnections()
    End Sub

End Class
