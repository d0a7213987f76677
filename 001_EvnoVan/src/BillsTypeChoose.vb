''' <summary>
''' Three-way choice between Types, Bills and Icon, stored as 0, 1, 2.
''' </summary>
Public Enum BillsTypeChoose
    Types = 0
    Bills = 1
    Icon = 2
End Enum
