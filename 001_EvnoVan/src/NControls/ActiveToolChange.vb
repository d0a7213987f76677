' Delegate type for handlers taking a single ToolBox.ToolBase tool argument.
Namespace NControls
    Public Delegate Sub ActiveToolChange(ByVal tool As EvnoVan.NControls.ToolBox.ToolBase)
End Namespace
