Option Strict On
Public Class MenuItemArray
    ''' <summary>
    ''' Items are keyed by their Name, so string lookups need that exact name, a repeated name makes
    ''' Collection.Add throw, and integer positions start at 1.
    ''' </summary>
    Dim MenuItems As New Collection

    Public Event Selected(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Click(ByVal sender As Object, ByVal e As EventArgs)
    Public Event MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
    Public Event DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
    Public Event Popup(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Disposed(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Subscribes this object to the item's six events, which are forwarded with the original
    ''' sender, so one handler on the array hears every item and can still tell which item fired.
    ''' </summary>
    Private Sub Add_Handler(ByRef aMenuItem As RichMenuItem)

        AddHandler aMenuItem.Select, AddressOf MenuItem_Selected
        AddHandler aMenuItem.Click, AddressOf MenuItem_Click
        AddHandler aMenuItem.MeasureItem, AddressOf MenuItem_MeasureItem
        AddHandler aMenuItem.DrawItem, AddressOf MenuItem_DrawItem
        AddHandler aMenuItem.Popup, AddressOf MenuItem_Popup
        AddHandler aMenuItem.Disposed, AddressOf MenuItem_Disposed

    End Sub

    Public Sub MenuItem_Selected(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Selected(sender, e)
    End Sub

    Public Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Click(sender, e)
    End Sub

    Public Sub MenuItem_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs)
        RaiseEvent MeasureItem(sender, e)
    End Sub

    Public Sub MenuItem_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        RaiseEvent DrawItem(sender, e)
    End Sub

    Public Sub MenuItem_Popup(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Popup(sender, e)
    End Sub

    Public Sub MenuItem_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Disposed(sender, e)
    End Sub


    Public Sub New()
    End Sub

    ''' <summary>
    ''' The first item is position 1, and an index outside 1 to Count throws.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As RichMenuItem
        Get
            Return CType(MenuItems.Item(Index), RichMenuItem)
        End Get
    End Property

    ''' <summary>
    ''' Finds the item by the key given to Add; an unknown name throws instead of returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Name As String) As RichMenuItem
        Get
            Return CType(MenuItems.Item(Name), RichMenuItem)
        End Get
    End Property

    ''' <summary>
    ''' The name is both the item's Name and its collection key, so a second Add with the same name
    ''' fails.
    ''' </summary>
    Public Sub Add(ByVal Name As String)
        Dim NewMenu As New RichMenuItem
        NewMenu.Name = Name
        Add_Handler(NewMenu)
        MenuItems.Add(NewMenu, Name)
    End Sub

    Public Sub Add(ByVal Name As String, ByVal Text As String)
        Dim NewMenu As New RichMenuItem
        NewMenu.Name = Name
        NewMenu.Text = Text
        Add_Handler(NewMenu)
        MenuItems.Add(NewMenu, Name)
    End Sub

    ''' <summary>
    ''' Swaps in an empty collection instead of removing items one at a time, so the dropped items
    ''' stay subscribed to this object.
    ''' </summary>
    Public Sub Clear()
        MenuItems = New Collection
    End Sub

    ''' <summary>
    ''' Later items move down one position after the removal.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        MenuItems.Remove(Index)
    End Sub

    Public Sub Remove(ByVal Name As String)
        MenuItems.Remove(Name)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return MenuItems.Count
        End Get
    End Property

End Class
