' Helpers that turn .NET values into SQL literal text for string-built queries, plus one query
' that loads a report's assigned users into a container.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization

Module modAcessoDados

    ''' <summary>
    ''' Produces a quoted date with the month first, in the form MM/dd/yyyy, with no time part.
    ''' </summary>
    Public Function supSQLDate(ByVal parDate As Date) As String

        supSQLDate = "'" & parDate.ToString("MM/dd/yyyy") & "'"

    End Function

    Public Function supSQLDateTime(ByVal parDate As Date) As String

        supSQLDateTime = "'" & parDate.ToString("MM/dd/yyyy HH:mm:ss") & "'"

    End Function

    ''' <summary>
    ''' Produces exactly two decimals with a dot, no grouping and no quotes, so 1234.567 becomes
    ''' 1234.57.
    ''' </summary>
    Public Function supSQLNumber(ByVal parNumber As Double) As String

        supSQLNumber = parNumber.ToString("0.00", CultureInfo.InvariantCulture)

    End Function

    ''' <summary>
    ''' An empty or Nothing string, which VB treats as equal to "", becomes a quoted single space.
    ''' Anything else is passed through supDuplicaApostrofo before quoting.
    ''' </summary>
    Public Function supSQLString(ByVal parString As String) As String

        If parString = "" Then
            supSQLString = "' '"
        Else
            supSQLString = "'" & supDuplicaApostrofo(parString) & "'"
        End If

    End Function

    ''' <summary>
    ''' Same as supSQLString, except that an empty string becomes the bare keyword NULL.
    ''' </summary>
    Public Function supSQLStringNull(ByVal parString As String) As String

        If parString = "" Then
            supSQLStringNull = "NULL"
        Else
            supSQLStringNull = "'" & supDuplicaApostrofo(parString) & "'"
        End If

    End Function

    ''' <summary>
    ''' Joins users to SU_Assinante for one report, ordered by full name, and adds a constant
    ''' lembrar column set to true. It returns whatever LoadFromSQL returns.
    ''' </summary>
    Friend Function xxxConsulta_Usuario_IJ_SU_Assinante(ByVal parcdRelatorio As Integer, ByVal parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT U.cdUsuario AS codigo, U.nmCompletoUsuario AS nome, U.dsEmail AS email, U.nrCPFCGC AS cpf, CAST(1 AS BIT) AS lembrar"
        strSQL = strSQL + " FROM Usuario U INNER JOIN SU_Assinante A"
        strSQL = strSQL + " ON U.cdUsuario = A.cdUsuario"
        strSQL = strSQL + " WHERE A.cdRelatorio = " & parcdRelatorio
        strSQL = strSQL + " ORDER BY U.nmCompletoUsuario"

        xxxConsulta_Usuario_IJ_SU_Assinante = parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)
    End Function

End Module
