' Distinguishes drawing as a Label (0) or a Column (1).
Namespace NControls
    Public Enum DrawType
        Label = 0
        Column = 1
    End Enum
End Namespace
