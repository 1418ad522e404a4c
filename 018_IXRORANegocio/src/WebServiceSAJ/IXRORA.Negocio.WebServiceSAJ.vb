' A WCF client proxy for the ServicoPJPortType contract. Each operation forwards its arguments to
' the channel that ClientBase creates, and returns the service's reply unchanged, mostly as a
' single String. The constructors choose between client configuration and an explicit binding and
' address. Two operations, ConfirmaLogon1 and solicitaLogon1, use wrapped request and response
' message types. For each, a public String overload builds the request, calls the interface
' implementation and unwraps the out field. ClientBase opens the channel on the first call.
Namespace IXRORA.Negocio.WebServiceSAJ
    ''' <summary>
    ''' Implements ServicoPJPortType, so an instance can stand in wherever that interface is
    ''' expected. No method catches anything, so WCF communication and fault exceptions reach the
    ''' caller unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Class ServicoPJPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of ServicoPJPortType)
        Implements ServicoPJPortType

        ''' <summary>
        ''' Uses the endpoint configured for this contract. WCF throws when the configuration has
        ''' none, or has several endpoints for the contract.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' endpointConfigurationName must name an endpoint element in the client configuration,
        ''' which supplies both the binding and the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Keeps the binding of the named configuration endpoint but sends to remoteAddress.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Built entirely in code, so no client configuration section is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Both arguments and the result are opaque strings here. Their format is defined by the
        ''' remote service.
        ''' </summary>
        Public Function ajuizar(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.ajuizar
            Return MyBase.Channel.ajuizar(in0, in1)
        End Function

        Public Function confirmaLogon(ByVal in0 As String) As String Implements ServicoPJPortType.confirmaLogon
            Return MyBase.Channel.confirmaLogon(in0)
        End Function

        Public Function getClasseTpParte() As String Implements ServicoPJPortType.getClasseTpParte
            Return MyBase.Channel.getClasseTpParte()
        End Function

        Public Function peticionarIntermediariaDiversa(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.peticionarIntermediariaDiversa
            Return MyBase.Channel.peticionarIntermediariaDiversa(in0, in1)
        End Function

        Public Function ConfirmacaoLeituraIntimacaoAutoConfirmado(ByVal in0 As String) As String Implements ServicoPJPortType.ConfirmacaoLeituraIntimacaoAutoConfirmado
            Return MyBase.Channel.ConfirmacaoLeituraIntimacaoAutoConfirmado(in0)
        End Function

        Public Function peticionarIntermediaria(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.peticionarIntermediaria
            Return MyBase.Channel.peticionarIntermediaria(in0, in1)
        End Function

        ''' <summary>
        ''' in0 is Nullable, so a caller may pass Nothing to send no value.
        ''' </summary>
        Public Function getAreasCompetenciasClassesEAssuntos(ByVal in0 As System.Nullable(Of Integer)) As String Implements ServicoPJPortType.getAreasCompetenciasClassesEAssuntos
            Return MyBase.Channel.getAreasCompetenciasClassesEAssuntos(in0)
        End Function

        ''' <summary>
        ''' Both filters are Nullable. Either one may be left as Nothing independently.
        ''' </summary>
        Public Function getAssuntos(ByVal in0 As System.Nullable(Of Integer), ByVal in1 As System.Nullable(Of Integer)) As String Implements ServicoPJPortType.getAssuntos
            Return MyBase.Channel.getAssuntos(in0, in1)
        End Function

        Public Function SolicitacaoIntimacaoAto(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.SolicitacaoIntimacaoAto
            Return MyBase.Channel.SolicitacaoIntimacaoAto(in0, in1)
        End Function

        Public Function solicitacaoDocCienciaAto(ByVal in0 As String) As String Implements ServicoPJPortType.solicitacaoDocCienciaAto
            Return MyBase.Channel.solicitacaoDocCienciaAto(in0)
        End Function

        ''' <summary>
        ''' Takes and returns the message-contract wrappers. EditorBrowsable Advanced hides it from
        ''' IntelliSense, so callers normally use the String overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function WebServiceSAJ_ServicoPJPortType_ConfirmaLogon1(ByVal request As ConfirmaLogonRequest) As ConfirmaLogonResponse Implements ServicoPJPortType.ConfirmaLogon1
            Return MyBase.Channel.ConfirmaLogon1(request)
        End Function

        ''' <summary>
        ''' Puts in0 into a ConfirmaLogonRequest and returns the response's out field. The cast to
        ''' ServicoPJPortType is required: the class's own ConfirmaLogon1 takes a String, so only
        ''' the interface call reaches the request-taking implementation above.
        ''' </summary>
        Public Function ConfirmaLogon1(ByVal in0 As String) As String
            Dim request As ConfirmaLogonRequest = New ConfirmaLogonRequest
            request.in0 = in0

            Return CType(Me, ServicoPJPortType).ConfirmaLogon1(request).out

        End Function

        Public Function getDadosProcesso(ByVal in0 As String) As String Implements ServicoPJPortType.getDadosProcesso
            Return MyBase.Channel.getDadosProcesso(in0)
        End Function

        Public Function SolicitaLogon(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitaLogon
            Return MyBase.Channel.SolicitaLogon(in0)
        End Function

        Public Function SolicitaListaIntimacaoAutoConfirmada(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitaListaIntimacaoAutoConfirmada
            Return MyBase.Channel.SolicitaListaIntimacaoAutoConfirmada(in0)
        End Function

        Public Function SolicitacaoCitacaoCiencia(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.SolicitacaoCitacaoCiencia
            Return MyBase.Channel.SolicitacaoCitacaoCiencia(in0, in1)
        End Function

        Public Function ConsultaNumeroProcesso(ByVal in0 As String) As String Implements ServicoPJPortType.ConsultaNumeroProcesso
            Return MyBase.Channel.ConsultaNumeroProcesso(in0)
        End Function

        Public Function ConfirmacaoLeituraCitacaoAutoConfirmado(ByVal in0 As String) As String Implements ServicoPJPortType.ConfirmacaoLeituraCitacaoAutoConfirmado
            Return MyBase.Channel.ConfirmacaoLeituraCitacaoAutoConfirmado(in0)
        End Function

        ''' <summary>
        ''' Unlike the other operations, this one returns a Boolean straight from the channel.
        ''' </summary>
        Public Function logon(ByVal in0 As String, ByVal in1 As String) As Boolean Implements ServicoPJPortType.logon
            Return MyBase.Channel.logon(in0, in1)
        End Function

        Public Function SolicitacaoIntimacaoCiencia(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.SolicitacaoIntimacaoCiencia
            Return MyBase.Channel.SolicitacaoIntimacaoCiencia(in0, in1)
        End Function

        Public Function SolicitaListaCitacoesAutoConfirmada(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitaListaCitacoesAutoConfirmada
            Return MyBase.Channel.SolicitaListaCitacoesAutoConfirmada(in0)
        End Function

        Public Function getAreasCompetenciasEClasses(ByVal in0 As System.Nullable(Of Integer)) As String Implements ServicoPJPortType.getAreasCompetenciasEClasses
            Return MyBase.Channel.getAreasCompetenciasEClasses(in0)
        End Function

        ''' <summary>
        ''' The same wrapped message-contract pattern as ConfirmaLogon1, hidden from IntelliSense in
        ''' the same way.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function WebServiceSAJ_ServicoPJPortType_solicitaLogon1(ByVal request As solicitaLogonRequest) As solicitaLogonResponse Implements ServicoPJPortType.solicitaLogon1
            Return MyBase.Channel.solicitaLogon1(request)
        End Function

        ''' <summary>
        ''' Wraps in0 in a solicitaLogonRequest, calls through the interface cast for the same
        ''' overload reason as ConfirmaLogon1, and returns out.
        ''' </summary>
        Public Function solicitaLogon1(ByVal in0 As String) As String
            Dim request As solicitaLogonRequest = New solicitaLogonRequest
            request.in0 = in0

            Return CType(Me, ServicoPJPortType).solicitaLogon1(request).out

        End Function

        ''' <summary>
        ''' Takes no arguments and returns the whole result as one string. Any parsing is left to
        ''' the caller.
        ''' </summary>
        Public Function getTiposDocDigital() As String Implements ServicoPJPortType.getTiposDocDigital
            Return MyBase.Channel.getTiposDocDigital()
        End Function

        Public Function getCategoriasEClasses() As String Implements ServicoPJPortType.getCategoriasEClasses
            Return MyBase.Channel.getCategoriasEClasses()
        End Function

        Public Function getTodosAssuntos() As String Implements ServicoPJPortType.getTodosAssuntos
            Return MyBase.Channel.getTodosAssuntos()
        End Function

        Public Function SolicitacaoIntimacaoAutoConfirmada(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitacaoIntimacaoAutoConfirmada
            Return MyBase.Channel.SolicitacaoIntimacaoAutoConfirmada(in0)
        End Function

        Public Function getComarcas() As String Implements ServicoPJPortType.getComarcas
            Return MyBase.Channel.getComarcas()
        End Function

        ''' <summary>
        ''' Takes no arguments, like the other catalogue lookups, and returns the service's reply as
        ''' it comes.
        ''' </summary>
        Public Function getForosEVaras() As String Implements ServicoPJPortType.getForosEVaras
            Return MyBase.Channel.getForosEVaras()
        End Function

        Public Function SolicitaListaIntimacoesAguardandoCiencia(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitaListaIntimacoesAguardandoCiencia
            Return MyBase.Channel.SolicitaListaIntimacoesAguardandoCiencia(in0)
        End Function

        Public Function SolicitaListaCitacoesAguardandoCiencia(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitaListaCitacoesAguardandoCiencia
            Return MyBase.Channel.SolicitaListaCitacoesAguardandoCiencia(in0)
        End Function

        Public Function getTiposDiversas() As String Implements ServicoPJPortType.getTiposDiversas
            Return MyBase.Channel.getTiposDiversas()
        End Function

        Public Function SolicitacaoCitacaoAto(ByVal in0 As String, ByVal in1 As String) As String Implements ServicoPJPortType.SolicitacaoCitacaoAto
            Return MyBase.Channel.SolicitacaoCitacaoAto(in0, in1)
        End Function

        Public Function SolicitacaoCitacaoAutoConfirmada(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitacaoCitacaoAutoConfirmada
            Return MyBase.Channel.SolicitacaoCitacaoAutoConfirmada(in0)
        End Function

        ''' <summary>
        ''' Sends one string to the service and returns its reply unchanged. The conversion between
        ''' process-number formats happens on the service side.
        ''' </summary>
        Public Function obterNumeroUnificadoDoProcesso(ByVal in0 As String) As String Implements ServicoPJPortType.obterNumeroUnificadoDoProcesso
            Return MyBase.Channel.obterNumeroUnificadoDoProcesso(in0)
        End Function

        Public Function obterNumeroSajDoProcesso(ByVal in0 As String) As String Implements ServicoPJPortType.obterNumeroSajDoProcesso
            Return MyBase.Channel.obterNumeroSajDoProcesso(in0)
        End Function

        Public Function SolicitacaoQtdIntimacoes(ByVal in0 As String) As String Implements ServicoPJPortType.SolicitacaoQtdIntimacoes
            Return MyBase.Channel.SolicitacaoQtdIntimacoes(in0)
        End Function

        ''' <summary>
        ''' Each call is a separate request on the shared channel. Nothing is cached between calls.
        ''' </summary>
        Public Function obterDocumentoAnexoAoAto(ByVal in0 As String) As String Implements ServicoPJPortType.obterDocumentoAnexoAoAto
            Return MyBase.Channel.obterDocumentoAnexoAoAto(in0)
        End Function

        ''' <summary>
        ''' The last pass-through operation: one string in and the service's string back.
        ''' </summary>
        Public Function ConsultaPeticao(ByVal in0 As String) As String Implements ServicoPJPortType.ConsultaPeticao
            Return MyBase.Channel.ConsultaPeticao(in0)
        End Function
    End Class
End Namespace
