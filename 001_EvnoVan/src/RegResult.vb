''' <summary>
''' Short-backed registration outcomes; Success is 0, Exist 1, the failures 2 to 7.
''' </summary>
Friend Enum RegResult As Short
    Exist = 1
    Success = 0
    ArgError = 2
    CheckCodeError = 3
    MaxTestCount = 4
    CalcError = 5
    CommonError = 6
    DownError = 7
End Enum
