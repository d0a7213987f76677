' Barcode weight levels valued 1 to 3; zero matches no member.
Namespace NControls
    Public Enum BarCodeWeight
        Small = 1
        Medium = 2
        Large = 3
    End Enum
End Namespace
