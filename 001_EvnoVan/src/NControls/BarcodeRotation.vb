' Barcode rotations whose values equal their angles in degrees: 0, 90, 270.
Namespace NControls
    Public Enum BarcodeRotation
        Rotation0 = 0
        Rotation90 = 90
        Rotation270 = 270
    End Enum
End Namespace
