''' <summary>
''' Outcome codes for a license read; Success is 0, each failure 1 to 4.
''' </summary>
Friend Enum ReadLicResult
    Success = 0
    NoExist = 1
    CheckError = 2
    HostError = 3
    ReadError = 4
End Enum
