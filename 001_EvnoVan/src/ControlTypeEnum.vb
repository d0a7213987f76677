''' <summary>
''' Names two control kinds; values default to 0 and 1 by declaration order.
''' </summary>
Public Enum ControlTypeEnum
    UListBox
    MonthCalendar
End Enum
