Imports System.Text.RegularExpressions
Imports LannoLia
Imports Xunit

''' <summary>
''' LannoLia's modSUSQL: the program writes its SQL in the Access dialect and supConverteSQL (which supCreateRecordset and
''' the other SQL routines call with the platform of the INI) turns it into T-SQL for SQL Server.
''' </summary>
Public Class LannoLiaSQLTests

    ''' <summary>The conversion's spacing is not part of the SQL: runs of spaces count as one.</summary>
    Private Shared Function ParaSqlServer(parSQL As String, Optional parTipo As TipoRecordset = TipoRecordset.RECORDSET_SNAPSHOT) As String
        Return Regex.Replace(modSUSQL.supConverteSQL(parSQL, parTipo, Plataforma.SQLServer), "\s+", " ").Trim()
    End Function

    <Fact>
    Public Sub AccessQueryBecomesTSql()
        Assert.Equal("SELECT CASE WHEN cdPessoa = 1 THEN 'um' WHEN cdPessoa = 2 THEN 'dois' ELSE 'outro' END , naPessoa + ' - ' + nrCPF , " &
                     "UPPER ( naPessoa ) FROM Pessoa WHERE inAtivo = -1 AND naPessoa LIKE 'Ana%' AND dtNascimento > '12/31/1979' AND dtObito IS NULL",
                     ParaSqlServer("SELECT IIF(cdPessoa = 1, 'um', IIF(cdPessoa = 2, 'dois', 'outro')), naPessoa & ' - ' & nrCPF, " &
                                   "UCASE(naPessoa) FROM Pessoa WHERE inAtivo = TRUE AND naPessoa LIKE 'Ana*' AND dtNascimento > #12/31/1979# AND ISNULL(dtObito)"))
    End Sub

    ''' <summary>Access functions that SQL Server names otherwise, and the Access forms of statements.</summary>
    <Fact>
    Public Sub FunctionsAndStatementsAreRewritten()
        Assert.Equal("SELECT CONVERT (DATETIME, dtNascimento , 103) FROM Pessoa", ParaSqlServer("SELECT FORMAT(dtNascimento, 'DD/MM/YYYY') FROM Pessoa"))
        Assert.Equal("SELECT LTRIM(RTRIM( naPessoa )) , SUBSTRING( naPessoa ,1 , 3 ) , LOWER ( naPessoa ) FROM Pessoa",
                     ParaSqlServer("SELECT TRIM(naPessoa), MID(naPessoa, 1, 3), LCASE(naPessoa) FROM Pessoa"))
        Assert.Equal("SELECT CONVERT(VARCHAR, cdPessoa ) , CONVERT(NUMERIC, nrCPF ) FROM Pessoa WHERE inExcluido = 0",
                     ParaSqlServer("SELECT CSTR(cdPessoa), VAL(nrCPF) FROM Pessoa WHERE inExcluido = FALSE"))
        Assert.Equal("DELETE FROM Pessoa WHERE cdPessoa = 3", ParaSqlServer("DELETE * FROM Pessoa WHERE cdPessoa = 3"))
        ' A table's name alone is read whole; a command (tipo 4 and above) is left as it is.
        Assert.Equal("SELECT * FROM Pessoa", ParaSqlServer("Pessoa"))
        Assert.Equal("Pessoa", ParaSqlServer("Pessoa", TipoRecordset.RECORDSET_EXECUTE))
    End Sub

End Class
