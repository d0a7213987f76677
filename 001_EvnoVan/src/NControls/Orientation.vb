' Two-way orientation choice with fixed values, Horizontal 0 and Vertical 1.
Namespace NControls
    Public Enum Orientation
        Horizontal = 0
        Vertical = 1
    End Enum
End Namespace
