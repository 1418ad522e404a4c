Imports VBLibrary

''' <summary>
''' Left is 0, Right 1 and Center 2, by declaration order.
''' </summary>
<VB6Object("bravoVex.Alignment")>
Public Enum BravoVexAlignment
    <VB6Name("enuLeft")> Left
    <VB6Name("enuRight")> Right
    <VB6Name("enuCenter")> Center
End Enum
