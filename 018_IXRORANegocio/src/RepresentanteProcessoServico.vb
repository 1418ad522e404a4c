' Reports whether a person's representation on a process is flagged for intimation, reading
' inIntimacao for that process/person pair through a single SQL value lookup.
Imports LannoLia.modSUSQL
Imports LannoLia.modTALMERIA
Imports VBLibrary

Namespace IXRORA.Negocio
    Public Class RepresentanteProcessoServico

        Public Shared Function VerificaPreferencialParaIntimacao(codigoProcesso As Integer, codigoPessoa As Integer) As Boolean
            ' Both integer codes are concatenated directly into the WHERE clause.
            Return supValorSQL("SELECT inIntimacao FROM RepresentanteProcesso WHERE cdProcesso = " & codigoProcesso & " AND cdPessoa = " & codigoPessoa, 512, glbDataBaseODBC, "inIntimacao", False)
        End Function
    End Class
End Namespace
