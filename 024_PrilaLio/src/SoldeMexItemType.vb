' Explorer bar item kinds: Link 0, Text 1, control placeholder 2.
Imports VBLibrary

<VB6Object("suExpBar.EExplorerBarItemTypes")>
Public Enum SoldeMexItemType
    <VB6Name("eItemLink")> Link
    <VB6Name("eItemText")> Text
    <VB6Name("eItemControlPlaceHolder")> Control
End Enum
