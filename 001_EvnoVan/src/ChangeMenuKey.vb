''' <summary>
''' ListUI is 0, so a default-valued ChangeMenuKey means the list menu.
''' </summary>
Public Enum ChangeMenuKey
    ''' <summary>
    ''' 列表菜单
    ''' </summary>
    ListUI = 0
    ''' <summary>
    ''' 主菜单
    ''' </summary>
    MainUI = 1
End Enum
