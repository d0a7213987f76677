' Placement of barcode text, with Left 0, Center 1 and Right 2.
Namespace NControls
    Public Enum BarcodeTextAlign
        Left = 0
        Center = 1
        Right = 2
    End Enum
End Namespace
