Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' Dates as SQL literals for the statements the services build: quoted, month first (the
''' connection runs SET LANGUAGE us_english), and NULL where a nullable date has no value (or holds Date.MinValue, a blank date).
''' </summary>
Public Module DateTimeExtensions

    <Extension()>
    Public Function ConvertDateTimeToDatabaseFormat(value As Date) As String
        Return "'" & value.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    <Extension()>
    Public Function ConvertDateTimeToDatabaseFormat(value As Date?) As String
        ' The screens send a blank date as Date.MinValue (frmProcesso's PreencheDTOProcesso): no date either.
        Return If(value.HasValue AndAlso value.Value <> Date.MinValue, value.Value.ConvertDateTimeToDatabaseFormat(), "NULL")
    End Function

    ''' <summary>
    ''' The date alone; the time of day is left out.
    ''' </summary>
    <Extension()>
    Public Function ConvertDateToDatabaseFormat(value As Date) As String
        Return "'" & value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "'"
    End Function

End Module
