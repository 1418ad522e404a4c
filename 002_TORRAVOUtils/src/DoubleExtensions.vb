Imports System.Globalization
Imports System.Runtime.CompilerServices

Public Module DoubleExtensions

    ''' <summary>
    ''' With a point as decimal separator and no group separator, as SQL takes numbers; for
    ''' example 1234.5 gives "1234.5".
    ''' </summary>
    <Extension()>
    Public Function ToUSCulture(value As Double) As String
        Return value.ToString(CultureInfo.GetCultureInfo("en-US"))
    End Function

    <Extension()>
    Public Function ToUSCulture(value As Decimal) As String
        Return value.ToString(CultureInfo.GetCultureInfo("en-US"))
    End Function

    ''' <summary>
    ''' With a comma as decimal separator; for example 1234.5 gives "1234,5".
    ''' </summary>
    <Extension()>
    Public Function ToBRCulture(value As Double) As String
        Return value.ToString(CultureInfo.GetCultureInfo("pt-BR"))
    End Function

    ''' <summary>
    ''' Two decimals written without their separator, as the SAJ messages carry amounts; for
    ''' example 1234.5 gives "123450".
    ''' </summary>
    <Extension()>
    Public Function GetValueWithoutDecimalSeparator(value As Double) As String
        Return value.ToString("0.00", CultureInfo.InvariantCulture).Replace(".", String.Empty)
    End Function

End Module
