' Contract for the SAJ web service: logging on, filing a new process, filing an intermediate
' petition and setting up the environment. The three calls each take a list of
' InconsistenciaIntegracaoSAJ ByRef, so an implementation may replace the list as well as fill it.
Imports System.Collections.Generic
Imports IXRORA.Dominio

Namespace IXRORA.Negocio

#Region "IWebServiceSAJServico"

    Public Interface IWebServiceSAJServico

        Function EfetuaLogon(ByVal numeroEnvio As Integer, ByVal codigoProcesso As Integer?, ByVal fase As String, ByRef inconsistencias As List(Of InconsistenciaIntegracaoSAJ)) As Boolean

        ''' <summary>
        ''' peticaoXml is also ByRef, so the caller's Ajuizamento variable may point to another
        ''' instance afterwards.
        ''' </summary>
        Function AjuizaProcessoSAJ(ByRef peticaoXml As Ajuizamento, ByVal zipEncoded As String, ByRef inconsistencias As List(Of InconsistenciaIntegracaoSAJ)) As Boolean

        Function RealizaPeticionamentoIntermediarioSAJ(ByRef peticaoXml As Ajuizamento, ByVal zipEncoded As String, ByRef inconsistencias As List(Of InconsistenciaIntegracaoSAJ)) As String

        Sub ConfiguraAmbiente()

    End Interface

#End Region

End Namespace
