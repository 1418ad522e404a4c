Imports IXRORA.Dominio

Public Interface IIntegracaoTgalnovioControlador

    ''' <summary>
    ''' Envia a petição inicial
    ''' </summary>
    Function EnviarPeticaoInicial(ByVal codigoProcesso As Integer) As Boolean

    ''' <summary>
    ''' Envia a petição inintermediaria
    ''' </summary>
    Function EnviarPeticaoIntermediaria(ByVal codigoPeticao As Long) As Boolean

    ''' <summary>
    ''' Consulta um processo
    ''' </summary>
    ''' <param name="codigoConsultante">Codigo da pessoa que está consultando</param>
    ''' <param name="numeroDistribuicao">Número da distribuição</param>
    ''' <param name="dataReferencia">Data de referencia</param>
    ''' <param name="opcaoConsulta">Opção de consulta</param>
    ''' <param name="numeroDocumento">Número do CPF/CNPJ</param>
    Function ConsultarProcesso(ByVal codigoConsultante As Integer, ByVal numeroDistribuicao As String, ByVal dataReferencia As Date, ByVal opcaoConsulta As ConsultarProcessoOpcao, ByVal numeroDocumento As String) As Boolean

    ''' <summary>
    ''' Consulta os documentos de um determinado processo
    ''' </summary>
    ''' <param name="numeroDistribuicao">Numero da distribuição</param>
    Function ConsultarDocumentos(ByVal numeroDistribuicao As String) As List(Of ConsultaProcessoTJDocumento)

End Interface

''' <summary>
''' Controlador deintegração com o tgalnovio
''' </summary>
Public Class IntegracaoTgalnovioControlador
    Implements IIntegracaoTgalnovioControlador

#Region "Propriedades"

    ''' <summary>
    ''' This auto-property has no lazy getter. It stays Nothing until
    ''' InicializaIntegracaoTgalnovio fills it, so every public method must call that first.
    ''' </summary>
    Private Property IntegracaoTgalnovioServico As Negocio.IIntegracaoTgalnovioServico


#End Region

#Region "Construtor"

    ''' <summary>
    ''' Construtor default
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Construtor de instancia para singleton
    ''' </summary>
    ''' <param name="integracaoTgalnovioServico">Instancia do serviço de integração</param>
    Public Sub New(ByVal integracaoTgalnovioServico As Negocio.IIntegracaoTgalnovioServico)
        ' An instance passed here serves only the first call. Each public method sets the
        ' property back to Nothing after using it.
        Me.IntegracaoTgalnovioServico = integracaoTgalnovioServico
    End Sub

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Envia a pertição inicial
    ''' </summary>
    ''' <param name="codigoProcesso">Código do processo a ser enviado</param>
    Public Function EnviarPeticaoInicial(ByVal codigoProcesso As Integer) As Boolean Implements IIntegracaoTgalnovioControlador.EnviarPeticaoInicial

        If InicializaIntegracaoTgalnovio() Then
            Dim retorno As Boolean = IntegracaoTgalnovioServico.EnviarPeticaoInicial(codigoProcesso)
            ' Clearing the service after the call makes the next call obtain a new instance
            ' from ObterServicoIntegracao. If the service call throws, this line is skipped
            ' and the same instance is kept for the next call.
            IntegracaoTgalnovioServico = Nothing
            Return retorno
        End If

        Return False
    End Function

    ''' <summary>
    ''' Envia a petição intermediaria
    ''' </summary>
    ''' <param name="codigoPeticao">Código da petição a ser enviada</param>
    Public Function EnviarPeticaoIntermediaria(ByVal codigoPeticao As Long) As Boolean Implements IIntegracaoTgalnovioControlador.EnviarPeticaoIntermediaria

        ' This follows the same pattern as EnviarPeticaoInicial. The service is obtained, used
        ' once and then discarded.
        If InicializaIntegracaoTgalnovio() Then
            Dim retorno As Boolean = IntegracaoTgalnovioServico.EnviarPeticaoIntermediaria(codigoPeticao)
            IntegracaoTgalnovioServico = Nothing
            Return retorno
        End If

        Return False
    End Function

    ''' <summary>
    ''' Consulta um processo
    ''' </summary>
    ''' <param name="codigoConsultante">Codigo da pessoa que está consultando</param>
    ''' <param name="numeroDistribuicao">Número da distribuição</param>
    ''' <param name="dataReferencia">Data de referencia</param>
    ''' <param name="opcaoConsulta">Opção de consulta</param>
    ''' <param name="numeroDocumento">Número do CPF/CNPJ</param>
    Public Function ConsultarProcesso(ByVal codigoConsultante As Integer, ByVal numeroDistribuicao As String, ByVal dataReferencia As Date, ByVal opcaoConsulta As ConsultarProcessoOpcao, ByVal numeroDocumento As String) As Boolean Implements IIntegracaoTgalnovioControlador.ConsultarProcesso

        If InicializaIntegracaoTgalnovio() Then

            ' The arguments are passed in the same order as the interface signature. Keep both
            ' in step if either changes.
            Dim retorno As Boolean = IntegracaoTgalnovioServico.ConsultarProcesso(codigoConsultante,
                                                                                 numeroDistribuicao,
                                                                                 dataReferencia,
                                                                                 opcaoConsulta,
                                                                                 numeroDocumento)
            IntegracaoTgalnovioServico = Nothing
            Return retorno
        End If

        Return False
    End Function

    ''' <summary>
    ''' Consulta os documentos de um determinado processo
    ''' </summary>
    ''' <param name="numeroDistribuicao">Codigo do processo para a busca da distribuição</param>
    Public Function ConsultarDocumentos(ByVal numeroDistribuicao As String) As List(Of Dominio.ConsultaProcessoTJDocumento) Implements IIntegracaoTgalnovioControlador.ConsultarDocumentos

        ' The document list is returned exactly as the service produced it. This method does
        ' not filter or copy it.
        If InicializaIntegracaoTgalnovio() Then
            Dim retorno As List(Of ConsultaProcessoTJDocumento) = IntegracaoTgalnovioServico.ConsultarDocumentos(numeroDistribuicao)
            IntegracaoTgalnovioServico = Nothing
            Return retorno
        End If

        Return Nothing
    End Function

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Verifica se a integração existe, se não existir inicializa a classe
    ''' </summary>
    Private Function InicializaIntegracaoTgalnovio() As Boolean

        If IntegracaoTgalnovioServico Is Nothing Then
            ' The concrete integration service is chosen by
            ' ParametroSAJServico.ObterServicoIntegracao, not by this class.
            IntegracaoTgalnovioServico = Negocio.ParametroSAJServico.ObterServicoIntegracao()
        End If

        ' This returns True in every case, whether or not ObterServicoIntegracao produced an
        ' instance.
        Return True
    End Function

#End Region

End Class
