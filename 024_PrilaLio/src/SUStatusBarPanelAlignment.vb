Imports VBLibrary

''' <summary>
''' Left is 0, matching the DefaultValue(Left) on SUStatusBarPanel.Alignment.
''' </summary>
<VB6Object("suStatusBar.enuPanelAlignment")>
Public Enum SUStatusBarPanelAlignment
    <VB6Name("enuPanelLeft")> Left
    <VB6Name("enuPanelRight")> Right
    <VB6Name("enuPanelCenter")> Center
    ' Other names that the forms give these values.
    sbCenterAlign = Center
End Enum
