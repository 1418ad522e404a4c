' Reads the stored send or return XML of a process from InconsistenciaIntegracaoSAJ and returns it
' only when exactly one non-null row matches. Each public method calls a private loader that runs
' the query, copies the XML into a ByRef string only when the row count is 1, and returns that
' count. The public method then either returns the string or throws a message saying whether zero
' rows or several were found.
Imports System.Security.Cryptography.X509Certificates
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class IntegracaoTJEServico

    Implements IIntegracaoTJEServico


    Function RetornaXMLEnvioIntegracaoErro(codigoProcesso As Integer) As String Implements IIntegracaoTJEServico.RetornaXMLEnvioIntegracaoErro

        Dim xml = String.Empty
        Dim ret = CarregaXMLEnvio(codigoProcesso, xml)
        If ret = 1 Then
            Return xml
        End If

        ' Any count other than 1 ends here: 0 gives the "Não há" message, and 2 or more give "Há
        ' mais de um".
        Throw New Exception($"{If(ret = 0, "Não há", "Há mais de um")} registro de XML de envio para o Processo {codigoProcesso}.")

    End Function

    Function RetornaXMLEnvioIntegracaoRetorno(codigoProcesso As Integer) As String Implements IIntegracaoTJEServico.RetornaXMLEnvioIntegracaoRetorno

        Dim xml = String.Empty
        Dim ret = CarregaXMLRetorno(codigoProcesso, xml)
        If ret = 1 Then
            Return xml
        End If

        Throw New Exception($"{If(ret = 0, "Não há", "Há mais de um")} registro de XML de retorno para o Processo {codigoProcesso}.")

    End Function

    ''' <summary>
    ''' Returns the row count rather than a flag so the caller can tell a missing row from
    ''' duplicates; xmlRetorno is left untouched unless the count is exactly 1.
    ''' </summary>
    Private Shared Function CarregaXMLEnvio(codigoProcesso As Integer, ByRef xmlRetorno As String) As Integer
        Dim sql = $"SELECT CAST( CAST( XML_DADOS_ENVIO as NVARCHAR(MAX) ) AS TEXT ) AS XML_DADOS_ENVIO FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = {codigoProcesso} AND XML_DADOS_ENVIO IS NOT NULL"

        Dim rs As DAORecordset = Nothing
        If Not supConsultaSQL(sql, 512, glbDataBaseODBC, rs) Then Throw New Exception()

        Dim retorno = rs.RecordCount
        If retorno = 1 Then
            xmlRetorno = rs("XML_DADOS_ENVIO").Value.ToString()
        End If
        rs.Close()

        Return retorno

    End Function

    Private Shared Function CarregaXMLRetorno(codigoProcesso As Integer, ByRef xmlRetorno As String) As Integer
        Dim sql = $"SELECT CAST( CAST( XML_DADOS_RETORNO as NVARCHAR(MAX) ) AS TEXT ) AS XML_DADOS_RETORNO FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = {codigoProcesso} AND XML_DADOS_RETORNO IS NOT NULL"

        Dim rs As DAORecordset = Nothing
        If Not supConsultaSQL(sql, 512, glbDataBaseODBC, rs) Then Throw New Exception()

        Dim retorno = rs.RecordCount
        If retorno = 1 Then
            xmlRetorno = rs("XML_DADOS_RETORNO").Value.ToString()
        End If
        rs.Close()

        Return retorno

    End Function

End Class
End Namespace
