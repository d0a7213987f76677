Imports EvnoVan.NControls.DrawItem
Imports CommonClass

Namespace NControls.ToolBox

    ''' <summary>
    ''' 工具箱按钮的标题、图标文件名和排列顺序。
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public Class ToolAttribute
        Inherits Attribute
        ''' <summary>
        ''' Caption and icon file name are fixed by the constructor. Order has only a setter, so it
        ''' is given as a named argument, as with Order:=1 on the pointer tool, and it stays 0 when
        ''' left out.
        ''' </summary>
        Private _Caption, _Icon As String
        Private _Order As Integer
        Public Sub New(ByVal caption As String, ByVal icon As String)
            _Caption = caption
            _Icon = icon
        End Sub
        Public ReadOnly Property Caption() As String
            Get
                Return _Caption
            End Get
        End Property
        Public ReadOnly Property Icon() As String
            Get
                Return _Icon
            End Get
        End Property
        Public Property Order() As Integer
            Get
                Return _Order
            End Get
            Set(ByVal value As Integer)
                _Order = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' 设计器工具的基类：设计器把鼠标事件交给当前工具。
    ''' </summary>
    Public MustInherit Class ToolBase
        ''' <summary>
        ''' The cursor a tool applies to the designer. It is Cross unless a subclass changes it, as
        ''' ToolSelector does with Default, and ToolDate assigns it to designer.Cursor on every
        ''' mouse move.
        ''' </summary>
        Public ToolCursor As Cursor = Cursors.Cross

        ''' <summary>
        ''' By default the mouse handlers do nothing, so a tool overrides only the events it needs.
        ''' The designer passes itself in, and the tool works directly on its Items and flags.
        ''' </summary>
        Public Overridable Sub OnMouseDown(ByVal designer As Designer, ByVal e As MouseEventArgs)
        End Sub
        Public Overridable Sub OnMouseMove(ByVal designer As Designer, ByVal e As MouseEventArgs)
        End Sub
        ''' <summary>新画的对象(Items(0))拉好后规范化，使宽高不为负。</summary>
        Public Overridable Sub OnMouseUp(ByVal designer As Designer, ByVal e As MouseEventArgs)
            ' Items(0) is taken to be the object just placed, which depends on Items.Add in
            ' AddNewObject putting the new item at index 0. An empty list is skipped. An override
            ' that does not call MyBase must normalise the item itself, as ToolDate does.
            If designer.Items.Count > 0 Then designer.Items(0).Normalize()
        End Sub

        ''' <summary>
        ''' 放入一个新对象：取消其他选择，给它一个不重名的控件名，放在最前面并选中。
        ''' </summary>
        Protected Sub AddNewObject(ByVal designer As Designer, ByVal item As DrawItemBase)
            ' Clearing every selection and every ChooseOnly flag first means that, once the steps
            ' below run, the new item is the only selected item and the only ChooseOnly item.
            designer.Items.UnSelectAll()
            For Each it As DrawItemBase In designer.Items
                it.ChooseOnly = False
            Next
            ' The numeric suffix starts at 1 and stops at the first name FindItem does not find.
            ' If item.Name is Date and Date1 and Date2 exist, the item becomes Date3. If Date1 was
            ' deleted but Date2 remains, Date1 is reused.
            Dim n As Integer = 1
            Do While designer.FindItem(item.Name & n) IsNot Nothing
                n += 1
            Loop
            item.ControlName = item.Name & n
            item.Selected = True
            item.ChooseOnly = True
            ' The base OnMouseUp and ToolDate.OnMouseUp read the new object back as Items(0), so
            ' they rely on Add placing it first.
            designer.Items.Add(item)
            designer.ChangeFlage = True
            ' Mouse capture keeps the MouseMove and MouseUp of the same drag coming to the
            ' designer even when the pointer leaves it, so the tool can finish sizing the new
            ' object.
            designer.Capture = True
            designer.Refresh()
        End Sub
    End Class

    ''' <summary>
    ''' 指针：点选、框选(Ctrl 追加)、拖动移动、拖动句柄改变大小。
    ''' </summary>
    <Tool("指针", "Pointer.png", Order:=1)> _
    Public Class ToolSelector
        Inherits ToolBase

        ''' <summary>
        ''' Records which drag the current left press started. NetSelection draws a rubber band,
        ''' Move shifts every selected item, and Size drags one handle of resizeObject. None means
        ''' the press hit nothing usable or toggled an item off.
        ''' </summary>
        Private Enum SelectionMode
        None
        NetSelection
        Move
        Size
        End Enum

        ''' <summary>
        ''' mode, resizeObject and resizeHandle are set on mouse down, read on every move, and
        ''' cleared on mouse up, so one press-drag-release is one operation.
        ''' </summary>
        Private mode As SelectionMode = SelectionMode.None
        Private resizeObject As DrawItemBase
        Private resizeHandle As Integer
        ''' <summary>
        ''' startPoint anchors the rubber band for the whole drag. lastPoint is the previous pointer
        ''' position, used to compute each incremental move.
        ''' </summary>
        Private startPoint, lastPoint As Point

        Public Sub New()
            ' The pointer tool shows the normal arrow instead of the Cross it would inherit.
            Me.ToolCursor = Cursors.Default
        End Sub

        Public Overrides Sub OnMouseDown(ByVal designer As Designer, ByVal e As MouseEventArgs)
            Try
                ' Right or middle presses, and any press while the designer does not allow
                ' selection, leave the mode and the selection untouched.
                If e.Button <> MouseButtons.Left OrElse Not designer.CanSelectItem Then Exit Sub
                Dim p As New Point(e.X, e.Y)
                ' The mode is reset so that a mode left over from an earlier drag cannot carry
                ' into this press.
                mode = SelectionMode.None
                ' 先看是否点中已选对象的句柄
                For Each it As DrawItemBase In designer.Items
                    If it.Selected Then
                        ' A positive HitTest result is a handle number and 0 is the body. Only
                        ' selected items are tested here, so an unselected item's handle cannot
                        ' start a resize. The first selected item in Items order wins.
                        Dim h As Integer = it.HitTest(p)
                        If h > 0 Then
                            mode = SelectionMode.Size
                            resizeObject = it
                            resizeHandle = h
                            Exit For
                        End If
                    End If
                Next
                If mode = SelectionMode.None Then
                    ' Only a body hit counts here. The first item in Items order whose HitTest
                    ' returns 0 is taken, even when other items also cover the point.
                    Dim hit As DrawItemBase = Nothing
                    For Each it As DrawItemBase In designer.Items
                        If it.HitTest(p) = 0 Then hit = it : Exit For
                    Next
                    ' Either Ctrl or Shift counts as the add key. It is read from the keyboard
                    ' state at the moment of the press.
                    Dim addKey As Boolean = (System.Windows.Forms.Control.ModifierKeys And (Keys.Control Or Keys.Shift)) <> 0
                    ' On empty space, the old selection is dropped unless the add key is held.
                    ' With the add key, the rubber band adds to what is already selected.
                    If hit Is Nothing Then
                        If Not addKey Then designer.Items.UnSelectAll()
                        mode = SelectionMode.NetSelection
                    Else
                        ' With the add key, clicking a selected item toggles it off. The mode
                        ' stays None, so dragging afterwards does nothing until the button is
                        ' released.
                        If addKey AndAlso hit.Selected Then
                            hit.Selected = False
                            hit.ChooseOnly = False
                        Else
                            ' A plain click on an unselected item replaces the selection. A plain
                            ' click on an item that is already selected keeps the whole group, so
                            ' the drag that follows moves the items together.
                            If Not hit.Selected AndAlso Not addKey Then designer.Items.UnSelectAll()
                            ' An item newly brought into the selection becomes the only ChooseOnly
                            ' item. The last item clicked in therefore carries that flag.
                            If Not hit.Selected Then
                                For Each it As DrawItemBase In designer.Items
                                    it.ChooseOnly = False
                                Next
                                hit.ChooseOnly = True
                            End If
                            hit.Selected = True
                            mode = SelectionMode.Move
                        End If
                    End If
                End If
                ' Both points start at the press position. The move delta and the rubber band are
                ' measured from here.
                startPoint = p
                lastPoint = p
                ' The rectangle from an earlier drag is cleared so it is neither painted nor used
                ' for selection.
                designer.NetRectangle = Rectangle.Empty
                designer.Capture = True
                designer.Refresh()
                ' Raised on every accepted left press, including resize presses that change no
                ' selection.
                designer.OnSelectionChanged()
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "30001")
            End Try
        End Sub

        Public Overrides Sub OnMouseMove(ByVal designer As Designer, ByVal e As MouseEventArgs)
            Try
                Dim p As New Point(e.X, e.Y)
                ' With no button down, the handler only updates the cursor. The first item whose
                ' HitTest gives a handle sets that handle's cursor, a body hit gives SizeAll, and
                ' empty space leaves Default.
                If e.Button = MouseButtons.None Then
                    Dim c As Cursor = Cursors.Default
                    For Each it As DrawItemBase In designer.Items
                        Dim h As Integer = it.HitTest(p)
                        If h > 0 Then c = it.GetHandleCursor(h) : Exit For
                        If h = 0 Then c = Cursors.SizeAll : Exit For
                    Next
                    designer.Cursor = c
                    Exit Sub
                End If
                ' Drags with other buttons are ignored, and they do not update lastPoint.
                If e.Button <> MouseButtons.Left Then Exit Sub
                Select Case mode
                    Case SelectionMode.Size
                        If resizeObject IsNot Nothing Then
                            ' The handle is moved to the absolute pointer position, so a skipped
                            ' move event does not make the size drift.
                            resizeObject.MoveHandleTo(p, resizeHandle)
                            designer.ChangeFlage = True
                        End If
                    Case SelectionMode.Move
                        ' Move applies the change since the previous event. With lastPoint (10,10)
                        ' and p (14,7), every selected item moves by (4,-3). This is why lastPoint
                        ' has to be updated at the end of every handled move.
                        Dim dx As Integer = p.X - lastPoint.X
                        Dim dy As Integer = p.Y - lastPoint.Y
                        For Each it As DrawItemBase In designer.Items
                            If it.Selected Then it.Move(dx, dy)
                        Next
                        ' A move event with no displacement does not mark the design as changed.
                        If dx <> 0 OrElse dy <> 0 Then designer.ChangeFlage = True
                        designer.Cursor = Cursors.SizeAll
                    Case SelectionMode.NetSelection
                        ' The band is rebuilt from the fixed startPoint on every move, so the user
                        ' can drag it in any direction from the press point.
                        designer.NetRectangle = DrawItemRect(startPoint, p)
                End Select
                ' lastPoint follows the pointer in every mode, including None, and the designer
                ' repaints on every left-button move.
                lastPoint = p
                designer.Refresh()
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "30002")
            End Try
        End Sub

        Public Overrides Sub OnMouseUp(ByVal designer As Designer, ByVal e As MouseEventArgs)
            Try
                ' A band whose width or height is above 0 goes to SelectInRectangle. A plain click
                ' on empty space gives a 0x0 band and adds nothing, so the selection stays as the
                ' press left it.
                If mode = SelectionMode.NetSelection Then
                    If designer.NetRectangle.Width > 0 OrElse designer.NetRectangle.Height > 0 Then
                        designer.Items.SelectInRectangle(designer.NetRectangle)
                    End If
                ElseIf mode = SelectionMode.Size AndAlso resizeObject IsNot Nothing Then
                    ' A resize can drag a handle past the opposite side, and Normalize fixes the
                    ' item's box afterwards. Moves need no normalising. Because MyBase.OnMouseUp
                    ' is not called, Items(0) is not normalised here.
                    resizeObject.Normalize()
                End If
                ' All drag state is reset and the mouse capture released whatever the mode, so the
                ' next press starts from None.
                designer.NetRectangle = Rectangle.Empty
                mode = SelectionMode.None
                resizeObject = Nothing
                designer.Capture = False
                designer.Refresh()
                designer.OnSelectionChanged()
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "30003")
            End Try
        End Sub

        ''' <summary>
        ''' Builds a normalised rectangle from two corners given in any order. For a (50,40) and b
        ''' (20,70), the result has X 20, Y 40, width 30 and height 30.
        ''' </summary>
        Private Shared Function DrawItemRect(ByVal a As Point, ByVal b As Point) As Rectangle
            Return New Rectangle(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Abs(a.X - b.X), Math.Abs(a.Y - b.Y))
        End Function
    End Class

End Namespace
