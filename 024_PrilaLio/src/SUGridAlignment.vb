Imports VBLibrary

''' <summary>
''' Left is 0, Right 1 and Center 2, by declaration order.
''' </summary>
<VB6Object("TrGrid.Alinhamento")>
Public Enum SUGridAlignment
    <VB6Name("Esquerda")> Left
    <VB6Name("Direita")> Right
    <VB6Name("Centrado")> Center
End Enum
