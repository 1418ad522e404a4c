Imports VBLibrary

''' <summary>
''' ThreeD is 0, so an unset value means ThreeD, not Normal.
''' </summary>
<VB6Object("TrGrid.EstiloGrid")>
Public Enum SUGridStyle
    <VB6Name("Linha3D")> ThreeD
    <VB6Name("LinhaNormal")> Normal
    <VB6Name("SemLinhas")> None
End Enum
