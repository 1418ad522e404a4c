Imports VBLibrary

''' <summary>
''' Default is 0, so an unset value means Default.
''' </summary>
<VB6Object("TrGrid.enuTipoInsereLinha")>
Public Enum SUGridLineInsertType
    <VB6Name("suPadrao")> [Default]
    <VB6Name("suSomenteTAB")> TabOnly
End Enum
