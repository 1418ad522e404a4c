' Explorer bar styles: Default is 0, Search is 1.
Imports VBLibrary

<VB6Object("suExpBar.EExplorerBarStyles")>
Public Enum SoldeMexStyle
    <VB6Name("eDefaultStyle")> [Default]
    <VB6Name("eSearchStyle")> Search
End Enum
