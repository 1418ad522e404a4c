Imports VBLibrary

''' <summary>
''' Never is 0, Aways 1 and Automatic 2, by declaration order.
''' </summary>
<VB6Object("TrGrid.UsaScrollBar")>
Public Enum SUGridScrollBar
    <VB6Name("Nunca")> Never
    <VB6Name("Sempre")> Aways
    <VB6Name("Automatico")> Automatic
End Enum
