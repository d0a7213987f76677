''' <summary>
''' Move direction, with up as -1 and down as 0.
''' </summary>
Public Enum TypeMove
    up = -1
    down = 0
End Enum
