''' <summary>
''' Cut side choices, with None as 0 and the four edges 1 to 4.
''' </summary>
Friend Enum CutDirections
    None = 0
    Top = 1
    Bottom = 2
    Left = 3
    Right = 4
End Enum
