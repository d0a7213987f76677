' Stands in for the smart-card licence device (the "soft dog") that Fun.CheckSoftDog asks whether
' a licence card is present. No such device exists here, so every open reports that no card is
' inserted; the program's unlicensed paths stay in force.
Public Class SoftDogDevice
    Public Const NoCard As Integer = -1
    Public Const CardOK As Integer = 0

    ''' <summary>Opens the card reader and returns CardOK when a licence card is inserted.</summary>
    Public Function Open() As Integer
        Return NoCard
    End Function
End Class
