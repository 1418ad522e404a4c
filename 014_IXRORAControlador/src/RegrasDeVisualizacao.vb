''' <summary>
''' Controlador do serviço de integração TJE
''' </summary>
Public Interface IIntegracaoTJEControlador

    ''' <summary>
    ''' Método que retorna o XML de erro
    ''' </summary>
    Function RetornaXMLEnvioIntegracaoErro(ByVal codigoProcesso As Integer) As String

    ''' <summary>
    ''' Método que retorna o XML de retorno
    ''' </summary>
    Function RetornaXMLEnvioIntegracaoRetorno(ByVal codigoProcesso As Integer) As String

End Interface

''' <summary>
''' Controlador do serviço de integração TJE
''' </summary>
Public Class IntegracaoTJEControlador
    Implements IIntegracaoTJEControlador

#Region "Propriedades"
    Private _integracaoTJEServico As Negocio.IIntegracaoTJEServico
    Private Property IntegracaoTJEServico() As Negocio.IIntegracaoTJEServico
        Get
            ' When no service was injected, the first read builds a default
            ' IntegracaoTJEServico. This lets the parameterless constructor work without any
            ' setup.
            If _integracaoTJEServico Is Nothing Then
                _integracaoTJEServico = New Negocio.IntegracaoTJEServico
            End If

            Return _integracaoTJEServico
        End Get
        Set(ByVal value As Negocio.IIntegracaoTJEServico)
            ' Assigning Nothing does not disable the service. The next read of the property
            ' builds a new default instance.
            _integracaoTJEServico = value
        End Set
    End Property
#End Region

#Region "Construtor"

    ''' <summary>
    ''' Construtor quando descobrir onte existe um singleton (deve ser usado em processos com thread)
    ''' </summary>
    Public Sub New(ByVal integracaoTJEServico As Negocio.IIntegracaoTJEServico)
        ' This assignment goes through the property setter. Passing Nothing here leaves the
        ' controller on the lazily created default service.
        Me.IntegracaoTJEServico = integracaoTJEServico
    End Sub

    ''' <summary>
    ''' Construtor default que vai inicializar a classe integração no serviço
    ''' </summary>
    Public Sub New()
    End Sub

#End Region 'Construtor

#Region "Métodos Públicos"

    ''' <summary>
    ''' Método que retorna o XML de erro
    ''' </summary>
    Public Function RetornaXMLEnvioIntegracaoErro(ByVal codigoProcesso As Integer) As String Implements IIntegracaoTJEControlador.RetornaXMLEnvioIntegracaoErro
        ' Both methods only forward the process code to the service. No caching or validation
        ' happens at this layer.
        Return IntegracaoTJEServico.RetornaXMLEnvioIntegracaoErro(codigoProcesso)
    End Function

    ''' <summary>
    ''' Método que retorna o XML de retorno
    ''' </summary>
    Public Function RetornaXMLEnvioIntegracaoRetorno(ByVal codigoProcesso As Integer) As String Implements IIntegracaoTJEControlador.RetornaXMLEnvioIntegracaoRetorno
        Return IntegracaoTJEServico.RetornaXMLEnvioIntegracaoRetorno(codigoProcesso)
    End Function

#End Region

End Class
