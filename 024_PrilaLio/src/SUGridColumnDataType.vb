Imports VBLibrary

''' <summary>
''' The brackets let Date serve as a member name. Values run from 0 to 4.
''' </summary>
<VB6Object("TrGrid.ColumnDataType")>
Public Enum SUGridColumnDataType
    <VB6Name("Alfanumerico")> Alphanumeric
    <VB6Name("Numerico")> Numeric
    <VB6Name("Data")> [Date]
    <VB6Name("Hora")> Time
    <VB6Name("Figura")> Image
End Enum
