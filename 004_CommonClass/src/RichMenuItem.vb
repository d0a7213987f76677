''' <summary>
''' A menu item whose Name can be set, so that MenuItemArray can key its items by name and the
''' callers' shared Click handlers can tell the items apart by sender.Name.
''' </summary>
Public Class RichMenuItem
    Inherits System.Windows.Forms.MenuItem

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A form whose maximized MDI child is shown merges its menu from clones of the items, and a
    ''' clone raises Click as sender itself: it stays a RichMenuItem and keeps the Name.
    ''' </summary>
    Public Overrides Function CloneMenu() As System.Windows.Forms.MenuItem
        Dim m As New RichMenuItem
        m.CloneMenu(Me)
        m.Name = Me.Name
        Return m
    End Function

End Class
