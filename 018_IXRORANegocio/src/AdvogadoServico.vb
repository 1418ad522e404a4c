' Looks up lawyer data in the Advogado table through glbDataBaseODBC. It converts a person code to
' an OAB number and back, and tests whether a person has inProcurador = 'S' and appears in
' PessoaProcesso with inTipoPessoa = 3.
Option Explicit On

Imports VBLibrary
Imports LannoLia

Namespace IXRORA.Negocio
    Public Class AdvogadoServico

        Public Shared Function ObterNumeroOAB(codigoPessoa As Integer) As String
            Return CStr(supValorSQL($"SELECT nrOAB FROM Advogado WHERE cdPessoa = {codigoPessoa}", 512, glbDataBaseODBC, "nrOAB", String.Empty))
        End Function

        Public Shared Function ObterCodigoPessoa(nrOAB As String) As Integer
            ' The OAB number is embedded as a quoted literal, so supDuplicaApostrofo doubles any
            ' apostrophe first; -1 is the value passed for the case with no match.
            Return CInt(supValorSQL($"SELECT CDPESSOA FROM ADVOGADO WHERE nrOAB = '{supDuplicaApostrofo(nrOAB)}'", 512, glbDataBaseODBC, "CDPESSOA", -1))
        End Function

        Public Shared Function RetornaSePessoaEhProcurador(codigoPessoa As Integer) As Boolean
            Dim sql As String = $"SELECT TOP 1 1 
                    FROM Pessoa P
                    INNER JOIN Advogado A ON
                    A.cdPessoa = P.cdPessoa
                    AND A.inProcurador = 'S'
                    INNER JOIN PessoaProcesso PP ON
                    P.cdPessoa = PP.cdPessoa
                    AND PP.inTipoPessoa = 3
                    WHERE P.cdPessoa = {codigoPessoa}"

            Dim rst As DAORecordset = Nothing

            ' A failed query returns False instead of throwing, so callers cannot tell an error
            ' apart from a person who does not qualify.
            If Not supConsultaSQL(sql, 512, glbDataBaseODBC, rst) Then
                Return False
            Else
                Dim existe As Boolean = rst.RecordCount > 0
                rst.Close()
                Return existe
            End If
        End Function

    End Class
End Namespace
