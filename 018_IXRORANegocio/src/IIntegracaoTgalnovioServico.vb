' Contract for sending initial and intermediate petitions, querying a process, and listing its
' documents. The sends and the process query report a Boolean, and the document query returns
' ConsultaProcessoTJDocumento rows.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
    Public Interface IIntegracaoTgalnovioServico
        Function EnviarPeticaoInicial(codigoProcesso As Integer) As Boolean
        Function EnviarPeticaoIntermediaria(codigoPeticao As Long) As Boolean
        Function ConsultarProcesso(codigoConsultante As Integer, numeroDistribuicao As String,
               dataReferencia As DateTime, opcaoConsulta As ConsultarProcessoOpcao, numeroDocumento As String) As Boolean
        Function ConsultarDocumentos(numeroDistribuicao As String) As List(Of ConsultaProcessoTJDocumento)
    End Interface
End Namespace
