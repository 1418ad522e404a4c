Imports VBLibrary

''' <summary>
''' Never is 0, so an unset value means Never. Always is 3.
''' </summary>
<VB6Object("bravoVex.SelectionMode")>
Public Enum BravoVexSelectionMode
    <VB6Name("suNeverSelect")> Never
    <VB6Name("suSelectIfNotMultiline")> IfNotMultiline
    <VB6Name("suSelectIfNotMultilineScrollable")> IfNotMultilineScrollable
    <VB6Name("suAlwaysSelect")> Always
    ' Other names that the forms give these values.
    None = Never
    alAllText = Always
End Enum
