' Settings for the SAJ integration, held as public fields. They cover toggles, the service URL,
' certificate locations, and the codes and numbers used for initial petitions and debt documents.
Namespace IXRORA.Dominio
Public Class ParametroSAJ
    ''' <summary>
    ''' Toggle kept as a String; ambienteHomologacao is the only Boolean here.
    ''' </summary>
    Public inIntegracaoSAJ As String
    Public dsUrlSAJ As String
    Public cdFasePeticaoInicial As Int16
    ''' <summary>
    ''' The authentication, petition and CDA certificates each use the same three fields: store
    ''' location, store name and friendly name.
    ''' </summary>
    Public dsLocalArmazenamentoCertAutenticacao As String
    Public dsNomeArmazenamentoCertAutenticacao As String
    Public dsNomeAmigavelCertAutenticacao As String
    Public dsLocalArmazenamentoCertPeticao As String
    Public dsNomeArmazenamentoCertPeticao As String
    Public dsNomeAmigavelCertPeticao As String
    Public dsLocalArmazenamentoCertCDA As String
    Public dsNomeArmazenamentoCertCDA As String
    Public dsNomeAmigavelCertCDA As String
    Public inIntegracaoAutomatica As String
    Public cdTipoDocPeticaoInicial As Int16
    Public nrDocumentoPeticaoInicial As Int32
    Public nrSequenciaPeticaoInicial As Int32
    Public cdTipoDocDividaAtiva As Int16
    Public nrDocumentoDividaAtiva As Int32
    Public nrSequenciaDividaAtiva As Int16
    Public cdFasePeticaoIntermediaria As Int16
    Public cdFaseIntimacao As Int16
    Public cdProcuradorPadrao As Int32
    Public inSelecionarCertificadoPeticao As String
    Public inSelecionarCertificadoCDA As String
    Public cdCompromisso As Int16
    Public idMotivoGRERJAusente As Int16
    Public ambienteHomologacao As Boolean
End Class
End Namespace
