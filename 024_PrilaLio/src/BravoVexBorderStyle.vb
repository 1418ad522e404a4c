' Border style values with explicit numbers: None is 0, FixedSingle is 1.
Imports VBLibrary

<VB6Object("bravoVex.BorderStyle")>
Public Enum BravoVexBorderStyle
    <VB6Name("enuNone")> None = 0
    <VB6Name("enuFixedSingle")> FixedSingle = 1
End Enum
