' Defines five grid column data types, Alphanumeric to Image, tagged with VB6 names, followed by
' aliases that fold other spellings into those five values.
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
    ' Other names that the forms give these values.
    Caracter = Alphanumeric
    Character = Alphanumeric
    CHARACTER_ = Alphanumeric
    Custom = Alphanumeric
    data_caractere_maiusculo = Alphanumeric
    pgCharacter = Alphanumeric
    [String] = Alphanumeric
    ''' <summary>
    ''' The enum has no boolean member; suBoolean and Custom both carry Alphanumeric's value 0.
    ''' </summary>
    suBoolean = Alphanumeric
    SUGridString = Alphanumeric
    suGridText = Alphanumeric
    SUGridType = Alphanumeric
    SUString = Alphanumeric
    suText = Alphanumeric
    Texto = Alphanumeric
    VB6_String = Alphanumeric
    dtNumerico = Numeric
    GridDecimal = Numeric
    [Integer] = Numeric
    Inteiro = Numeric
    [Long] = Numeric
    Number = Numeric
    NumericPositive = Numeric
    SUGridInteger = Numeric
    SUGridNumeric = Numeric
    SUNumber = Numeric
    SUNumeric = Numeric
    TYPE_INTEGER = Numeric
    ugrdLong = Numeric
    Data = [Date]
    dtData = [Date]
    GridDate = [Date]
    sgdDate = [Date]
    SUDate = [Date]
    SUGridDate = [Date]
    TYPE_DATETIME = [Date]
    ''' <summary>
    ''' Only SUGridTime maps to Time, value 3, and only pgPicture and SUGridBitmap to Image, value
    ''' 4.
    ''' </summary>
    SUGridTime = Time
    pgPicture = Image
    SUGridBitmap = Image
End Enum
