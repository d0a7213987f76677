''' <summary>
''' A menu item whose Name can be set, so that MenuItemArray can key its items by name and the
''' callers' shared Click handlers can tell the items apart by sender.Name.
''' </summary>
Public Class RichMenuItem
    Inherits System.Windows.Forms.MenuItem

    Public Sub New()
        MyBase.New()
    End Sub

End Class
