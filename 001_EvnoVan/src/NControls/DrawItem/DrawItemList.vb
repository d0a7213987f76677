' Holds the drawable items of a canvas in stacking order and tracks which of them are selected.
' Index 0 is the topmost item: Add puts new items there, and Draw paints from the end of the list
' back to index 0. Selection is kept in two flags on each item. Selected marks every picked item.
' ChooseOnly marks one of them as the primary choice. SelectAll and SelectInRectangle call
' SelectionChoose after setting Selected, so that one primary item is kept; GetSelectChoose reads
' it back.
Imports CommonClass

Namespace NControls.DrawItem

    <Serializable()> _
    Public Class DrawItemList
        Inherits Generic.List(Of DrawItemBase)

        ''' <summary>
        ''' Hides the base Add so that each new item goes in front of all existing ones and is
        ''' painted last.
        ''' </summary>
        Public Overloads Sub Add(ByVal itemBase As DrawItemBase)
            Me.Insert(0, itemBase)
        End Sub

        Public Sub Draw(ByVal g As Graphics)
            Try
                ' Walks backwards so index 0 is painted last and ends up on top. Each tracker is
                ' drawn straight after its own item, so items painted later can cover it.
                For i As Integer = Me.Count - 1 To 0 Step -1

                    Me(i).Draw(g)

                    If Me(i).Selected Then
                        Me(i).DrawTracker(g)
                    End If

                Next
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ModCommon.MsgShow(ex, "23001", "", "")
            End Try
        End Sub

        ''' <summary>
        ''' The index counts only selected items, in list order. If items 1 and 3 are selected,
        ''' index 0 returns item 1, index 1 returns item 3, and index 2 returns Nothing.
        ''' </summary>
        Public Function GetSelectItem(ByVal index As Integer) As DrawItemBase
            Dim Num As Integer = -1
            For Each itembase As DrawItemBase In Me
                If itembase.Selected Then
                    Num += 1
                    If Num = index Then
                        Return itembase
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Same counting as GetSelectItem, but over the items that are not selected.
        ''' </summary>
        Public Function GetUnSelectItem(ByVal index As Integer) As DrawItemBase
            Dim Num As Integer = -1
            For Each itembase As DrawItemBase In Me
                If Not itembase.Selected Then
                    Num += 1
                    If Num = index Then
                        Return itembase
                    End If
                End If
            Next
            Return Nothing
        End Function
        '选择方法
        Public Sub SelectAll()
            For Each itembase As DrawItemBase In Me
                itembase.Selected = True
            Next
            SelectionChoose()
        End Sub

        ''' <summary>
        ''' Moves the first selected item to the end of the list, where it is painted first and so
        ''' lies beneath all others. A list of one item is left unchanged.
        ''' </summary>
        Public Sub SendBlow()
            If Me.Count > 1 Then
                Dim itembase As DrawItemBase = GetSelectItem(0)
                If itembase Is Nothing Then Return
                Me.Remove(itembase)
                Me.Insert(Me.Count, itembase)
            End If
        End Sub

        ''' <summary>
        ''' Moves the first selected item to index 0, which Draw paints last, so it appears on top.
        ''' </summary>
        Public Sub SendFront()
            If Me.Count > 1 Then
                Dim itembase As DrawItemBase = GetSelectItem(0)
                If itembase Is Nothing Then Return
                Me.Remove(itembase)
                Me.Insert(0, itembase)
            End If
        End Sub

        ''' <summary>
        ''' Clears only Selected, so ChooseOnly flags stay as they were.
        ''' </summary>
        Public Sub UnSelectAll()
            For Each itembase As DrawItemBase In Me
                itembase.Selected = False
            Next
        End Sub
        ''' <summary>
        ''' Adds intersecting items to the current selection without clearing items already
        ''' selected.
        ''' </summary>
        Public Sub SelectInRectangle(ByVal rect As Rectangle)

            For Each ITEMBASE As DrawItemBase In Me
                If ITEMBASE.IntersectsWith(rect) Then
                    ITEMBASE.Selected = True
                End If
            Next
            SelectionChoose()
        End Sub

        Public ReadOnly Property SelectionCount() As Integer
            Get
                Dim i As Integer = 0

                For Each ITEMBASE As DrawItemBase In Me
                    If ITEMBASE.Selected Then
                        i += 1
                    End If
                Next

                Return i
            End Get
        End Property

        ''' <summary>
        ''' Counts selected items that have ChooseOnly. With none, the first selected item gets the
        ''' flag. With two or more, every flag is cleared and only the first selected item is
        ''' flagged. With exactly one, nothing changes.
        ''' </summary>
        Private Sub SelectionChoose()
            Dim num As Integer
            num = 0
            For Each itembase As DrawItemBase In Me
                If itembase.Selected Then
                    If itembase.ChooseOnly Then
                        num += 1
                    End If
                End If
            Next
            If num = 0 Then
                '如果当前还未有被选择控件
                For Each itembase As DrawItemBase In Me
                    If itembase.Selected Then
                        itembase.ChooseOnly = True
                        Exit For
                    End If
                Next
            ElseIf num >= 2 Then
                '如果存在被选择控件多于1个,则选择控件
                For Each itembase As DrawItemBase In Me
                    itembase.ChooseOnly = False
                Next
                For Each itembase As DrawItemBase In Me
                    If itembase.Selected Then
                        itembase.ChooseOnly = True
                        Exit For
                    End If
                Next
            End If


        End Sub

        ''' <summary>
        ''' Checks ChooseOnly only, not Selected, and returns the first match in list order.
        ''' </summary>
        Public Function GetSelectChoose() As DrawItemBase
            Dim Num As Integer = -1
            For Each itembase As DrawItemBase In Me
                If itembase.ChooseOnly Then
                    Return itembase
                End If
            Next
            Return Nothing
        End Function
        Public ReadOnly Property UnSelectCount() As Integer
            Get
                Dim i As Integer = 0

                For Each ITEMBASE As DrawItemBase In Me
                    If Not ITEMBASE.Selected Then
                        i += 1
                    End If
                Next

                Return i
            End Get
        End Property

        ''' <summary>
        ''' Gives the position of the first selected item. If none is selected, the loop ends at
        ''' Count - 1: three items give 2, and an empty list gives -1.
        ''' </summary>
        Public ReadOnly Property GetSelectedIndex() As Integer
            Get
                Dim i As Integer = -1

                For Each ITEMBASE As DrawItemBase In Me
                    i += 1
                    If ITEMBASE.Selected Then
                        Exit For
                    End If
                Next

                Return i
            End Get
        End Property

        ''' <summary>
        ''' Builds a new list on each read, with selected items in list order, topmost first.
        ''' </summary>
        Public ReadOnly Property GetSelectList() As ArrayList
            Get
                Dim _list As New ArrayList

                For Each ITEMBASE As DrawItemBase In Me
                    If ITEMBASE.Selected Then
                        _list.Add(ITEMBASE)
                    End If
                Next

                Return _list
            End Get
        End Property

    End Class

End Namespace
