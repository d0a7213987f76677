' Parameterless delegate type for item-change notifications; it carries no event data.
Namespace NControls
    Public Delegate Sub ItemChange()
End Namespace
