' Supported barcode symbologies with implicit values, Code39 as 0 through Codabar as 11;
' reordering members shifts them.
Namespace NControls
    Public Enum BarcodeType
        Code39
        Code93
        Code128A
        Code128B
        Code128C
        UCC_EAN128
        EAN13
        UPCA
        Interleaved2of5
        Standard2of5
        Code11
        Codabar
    End Enum
End Namespace
