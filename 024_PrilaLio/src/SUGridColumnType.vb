Imports VBLibrary

<VB6Object("TrGrid.EnumTipoColuna")>
Public Enum SUGridColumnType
    <VB6Name("GRD_ColunaBound")> Bound
    <VB6Name("GRD_ColunaUnBound")> Unbound
    <VB6Name("GRD_ColunaCalculate")> Calculated
End Enum
