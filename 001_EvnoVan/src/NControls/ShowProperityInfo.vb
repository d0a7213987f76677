' Delegate type passing a single DrawItem.DrawItemBase to its handler.
Namespace NControls
    Public Delegate Sub ShowProperityInfo(ByVal item As DrawItem.DrawItemBase)
End Namespace
