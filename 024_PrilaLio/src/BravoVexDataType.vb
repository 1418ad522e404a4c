' Defines four data types, Alphanumeric through Hour, valued 0 to 3 by declaration order, each
' tagged with a VB6 name through the VBLibrary attributes. The alias members after them add other
' spellings that reuse those four values and create none of their own.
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
    ' Other names that the forms give these values.
    bravoVexString = Alphanumeric
    [Default] = Alphanumeric
    dtTexto = Alphanumeric
    suCharacter = Alphanumeric
    Text = Alphanumeric
    Texto = Alphanumeric
    anIntegerNumber = Numeric
    bravoVexDataTypeNumber = Numeric
    bravoVexDataTypeNumeric = Numeric
    Int = Numeric
    Int15 = Numeric
    [Integer] = Numeric
    Integers = Numeric
    Inteiro = Numeric
    [Long] = Numeric
    Long_ = Numeric
    Longvalor = Numeric
    misNumeric = Numeric
    mskInteiro = Numeric
    Number = Numeric
    NumbersOnly = Numeric
    Numerico = Numeric
    NumericPositive = Numeric
    PositiveInteger = Numeric
    smFxNumero = Numeric
    sudtNumeric = Numeric
    suFixedLengthNumberCharacterOnly = Numeric
    suInteger = Numeric
    SULong = Numeric
    sumdtInteiro = Numeric
    sumInteger = Numeric
    SUNumber = Numeric
    SUNumeric = Numeric
    suSoNumeros = Numeric
    taNumeric = Numeric
    toNumeric = Numeric
    VbMaskIntegerZ = Numeric
    vbmdtEmpresa = Numeric
    vbNumber = Numeric
    bravoVexDate = [Date]
    Data = [Date]
    DATE_TIME = [Date]
    Dates = [Date]
    DateTime = [Date]
    misDate = [Date]
    pgDataIsString = [Date]
    suDate = [Date]
    sudtDate = [Date]
    sumdtData = [Date]
    VbMaskDateDMY = [Date]
    ''' <summary>
    ''' Hour is 3, so SUDateTime and Time are 3; a member added after this point without a value
    ''' would take 4, the previous value plus one.
    ''' </summary>
    SUDateTime = Hour
    Time = Hour
End Enum
