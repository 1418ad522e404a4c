' Editing options for grid cells, each one power of two from 1 to 32, so several can be combined
' with Or.
Imports VBLibrary

<VB6Object("TrGrid.EditAttributesEnum")>
Public Enum SUGridEditAttributesFlags
    <VB6Name("EDT_PONTOMILHAR")> ThousandDelimiter = 1
    <VB6Name("EDT_SINALNEGATIVO")> NegativeSymbol = 2
    <VB6Name("EDT_VERTSCROLL1")> VScroll = 4
    <VB6Name("EDT_VERTSCROLLAUTO")> VScrollAuto = 8
    <VB6Name("EDT_CHECKSAIVAZIO")> EmptyCheck = 16
    <VB6Name("EDT_ZEROPREENCHE")> ZeroFill = 32
End Enum
