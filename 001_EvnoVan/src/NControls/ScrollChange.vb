' Parameterless delegate for scroll notifications; handlers receive no position data.
Namespace NControls
    Public Delegate Sub ScrollChange()
End Namespace
