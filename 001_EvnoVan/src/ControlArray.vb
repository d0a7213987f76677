''' <summary>
''' Groups dynamically created controls of one kind under a single object, so that one set of
''' handlers can serve all of them. The constructor fixes the kind of control. Add builds a control
''' of that kind, names it, wires its events to the forwarding handlers and stores it in a keyed
''' Collection. Each forwarding handler re-raises the matching public event with the original
''' sender, so a subscriber tells the elements apart by that sender. Items are looked up or removed
''' by 1-based position or by the name used as the key.
''' </summary>
Public Class ControlArray

#Region " Events "

    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ReSize(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)

#End Region

#Region " 參數 "

    ''' <summary>
    ''' A Microsoft.VisualBasic.Collection keyed by the control's Name; its positions start at 1,
    ''' and its keys are compared without regard to case.
    ''' </summary>
    Dim Controls As New Collection
    ''' <summary>
    ''' Set once by the constructor; it decides which control Add builds and which wiring routine it
    ''' calls.
    ''' </summary>
    Dim mControlType As ControlTypeEnum

#End Region

#Region "Add_Handler"

    ''' <summary>
    ''' A MonthCalendar gets only its DateSelected event forwarded; the general Control events wired
    ''' in Add_Handler are not attached for it.
    ''' </summary>
    Private Sub Add_Handler2(ByRef aControl As MonthCalendar)
        AddHandler aControl.DateSelected, AddressOf Control_DateSelected
    End Sub

    ''' <summary>
    ''' Handlers attached here stay attached after Remove or Clear, because neither method detaches
    ''' them.
    ''' </summary>
    Private Sub Add_Handler(ByRef aControl As Control)
        AddHandler aControl.Click, AddressOf Control_Click
        AddHandler aControl.DoubleClick, AddressOf Control_DoubleClick
        AddHandler aControl.KeyPress, AddressOf Control_KeyPress
        AddHandler aControl.KeyDown, AddressOf Control_KeyDown
        AddHandler aControl.KeyUp, AddressOf Control_KeyUp
        AddHandler aControl.MouseDown, AddressOf Control_MouseDown
        AddHandler aControl.MouseUp, AddressOf Control_MouseUp
        AddHandler aControl.MouseMove, AddressOf Control_MouseMove
        AddHandler aControl.MouseEnter, AddressOf Control_MouseEnter
        AddHandler aControl.MouseLeave, AddressOf Control_MouseLeave
        AddHandler aControl.TextChanged, AddressOf Control_TextChanged
        AddHandler aControl.SizeChanged, AddressOf Control_SizeChanged
        AddHandler aControl.Resize, AddressOf Control_ReSize
        AddHandler aControl.Enter, AddressOf Control_Enter
        AddHandler aControl.Leave, AddressOf Control_Leave
    End Sub
#End Region

#Region "事件"
    ''' <summary>
    ''' Each forwarding handler passes sender through unchanged, so subscribers see the individual
    ''' control, not this object, as the sender.
    ''' </summary>
    Sub Control_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs)
        RaiseEvent DateSelected(sender, e)
    End Sub

    Sub Control_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Click(sender, e)
    End Sub
    Sub Control_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent DoubleClick(sender, e)
    End Sub
    Sub Control_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        RaiseEvent KeyPress(sender, e)
    End Sub
    Sub Control_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        RaiseEvent KeyDown(sender, e)
    End Sub
    Sub Control_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        RaiseEvent KeyUp(sender, e)
    End Sub
    Sub Control_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub
    Sub Control_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseUp(sender, e)
    End Sub
    Sub Control_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseMove(sender, e)
    End Sub
    Sub Control_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MouseEnter(sender, e)
    End Sub
    Sub Control_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MouseLeave(sender, e)
    End Sub

    Sub Control_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent TextChanged(sender, e)
    End Sub
    Sub Control_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent SizeChanged(sender, e)
    End Sub
    Sub Control_ReSize(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ReSize(sender, e)
    End Sub

    Private Sub Control_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Enter(sender, e)
    End Sub

    Private Sub Control_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Leave(sender, e)
    End Sub
#End Region

#Region "初始化和屬性定義"
    Public Sub New(ByVal ControlType As ControlTypeEnum)
        mControlType = ControlType
    End Sub

    ''' <summary>
    ''' Uses the same 1-based positions as Collection. With three controls, Item(1) is the first;
    ''' Item(0) or Item(4) falls into the Catch and yields Nothing instead of throwing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Control
        Get
            Try
                Item = Controls(Index)
            Catch ex As Exception
                Item = Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' A name that Add never used as a key also yields Nothing rather than an exception.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Name As String) As Control
        Get
            Try
                Item = Controls(Name)
            Catch ex As Exception
                Item = Nothing
            End Try
        End Get
    End Property
#End Region

#Region "增加和移除控件"
    ''' <summary>
    ''' 增加控件
    ''' </summary>
    ''' <param name="Name">Controls的參數名</param>
    ''' <remarks></remarks>
    Sub Add(ByVal Name As String)
        ' Every failure below is swallowed, so Add reports nothing to the caller and leaves the
        ' collection unchanged.
        Try
            Dim c As Control = Nothing
            Dim m As MonthCalendar = Nothing
            ' For any ControlTypeEnum value other than the two handled here, c stays Nothing, so
            ' c.Name throws, the Catch swallows it, and no control is added.
            Select Case mControlType
                Case ControlTypeEnum.UListBox
                    c = New UListBox

                Case ControlTypeEnum.MonthCalendar
                    m = New MonthCalendar
            End Select


            If mControlType = ControlTypeEnum.MonthCalendar Then
                m.Name = Name
                Add_Handler2(m)
                ' Adding under a key that is already present makes Collection.Add throw. The
                ' handler is already attached at that point, but the new control is not stored.
                Controls.Add(m, Name)
            Else
                c.Name = Name
                Add_Handler(c)
                ' The control is only stored here. This class never places it on a form, so the
                ' caller must take it from Item and add it to a container to make it visible.
                Controls.Add(c, Name)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' 清空Controls
    ''' </summary>
    ''' <remarks></remarks>
    Sub Clear()
        ' Drops every reference at once instead of removing them one by one; controls the caller
        ' already placed on a form stay there and keep forwarding events.
        Controls = New Collection
    End Sub

    ''' <summary>
    ''' 根據Item Collection的參數來移除Controls
    ''' </summary>
    ''' <param name="Index">Item的Controls參數</param>
    ''' <remarks></remarks>
    Sub Remove(ByVal Index As Integer)
        ' Unlike Item, Remove has no Catch, so an out-of-range position throws to the caller.
        ' Controls after the removed one shift down by one position.
        Controls.Remove(Index)
    End Sub


    ''' <summary>
    ''' 根據Item Collection的參數來移除Controls
    ''' </summary>
    ''' <param name="Name">Item的Controls參數</param>
    ''' <remarks></remarks>
    Sub Remove(ByVal Name As String)
        ' A name that is not a key throws here in the same way.
        Controls.Remove(Name)
    End Sub
#End Region


    ReadOnly Property Count() As Integer
        Get
            ' Counts only the stored controls; an Add that failed leaves this number unchanged.
            Count = Controls.Count
        End Get
    End Property

End Class
