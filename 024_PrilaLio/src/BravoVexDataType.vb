Imports VBLibrary

''' <summary>
''' The brackets let Date serve as a member name. Alphanumeric is 0.
''' </summary>
<VB6Object("bravoVex.DataType")>
Public Enum BravoVexDataType
    <VB6Name("enuAlphanumeric")> Alphanumeric
    <VB6Name("enuNumeric")> Numeric
    <VB6Name("enuDate")> [Date]
    <VB6Name("enuHour")> Hour
End Enum
