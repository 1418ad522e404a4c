' Explorer bar state: Collapsed is 0, Expanded is 1.
Imports VBLibrary

<VB6Object("suExpBar.EExplorerBarStates")>
Public Enum SoldeMexState
    <VB6Name("eBarCollapsed")> Collapsed
    <VB6Name("eBarExpanded")> Expanded
End Enum
