' Declares the client-side contract for a SOAP service. A proxy or channel built on this interface
' uses the framework's service model to turn each method call into a request message and to read
' the reply back as the declared return type. Most operations send plain strings under the element
' names in0 and in1 and return one string under "out". A few take nullable integers, logon returns
' Boolean, and two operations use request and response wrapper types. The interface holds no
' state, and its attributes set no order of calls.
Namespace IXRORA.Negocio.WebServiceSAJ

    ''' <summary>
    ''' Regenerating this proxy replaces the file. ConfigurationName must match the contract
    ''' attribute of the client endpoint in the configuration file. Namespace sets the XML namespace
    ''' of every message. Changing either one breaks the endpoint binding or the message format.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="ServicoPJ", ConfigurationName:="WebServiceSAJ.ServicoPJPortType")> _
    Public Interface ServicoPJPortType

        ''' <summary>
        ''' An empty Action sends an empty SOAPAction header, so the service dispatches on the body
        ''' element. ReplyAction "*" accepts a reply carrying any action, and every operation here
        ''' uses this pair. The parameter names in0 and in1 and the return name "out" are the
        ''' element names on the wire, so renaming them changes the messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ajuizar(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' No Name is set on the operation contract, so the request body element takes the method's
        ''' name, and renaming this method changes the element the service receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function confirmaLogon(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' With no parameters, the request body holds only the empty operation element, and the
        ''' whole result arrives as one string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getClasseTpParte() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Both arguments are String, so swapping them still compiles but sends each value under
        ''' the other's element name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function peticionarIntermediariaDiversa(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' The contract puts no format on in0 or on the reply, so any checking of the input or
        ''' parsing of the result happens outside this interface.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ConfirmacaoLeituraIntimacaoAutoConfirmado(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Has the same signature as peticionarIntermediariaDiversa above, so the service tells the
        ''' two apart only by the body element name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function peticionarIntermediaria(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' A Nullable Integer lets the argument be sent as nil when there is no value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getAreasCompetenciasClassesEAssuntos(ByVal in0 As System.Nullable(Of Integer)) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Each Nullable argument is sent as nil on its own when it has no value, so passing
        ''' Nothing for one and a number for the other is still a well-formed request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getAssuntos(ByVal in0 As System.Nullable(Of Integer), ByVal in1 As System.Nullable(Of Integer)) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Has the same two-string shape as SolicitacaoIntimacaoCiencia and SolicitacaoCitacaoAto,
        ''' so only the operation element name selects which one the service runs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoIntimacaoAto(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' XML element names are case-sensitive, so the lowercase first letter of this method name
        ''' is part of the message and must stay as it is.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function solicitacaoDocCienciaAto(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' This uses request and response wrapper types instead of plain strings, so its message
        ''' layout comes from those types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ConfirmaLogon1(ByVal request As ConfirmaLogonRequest) As ConfirmaLogonResponse

        ''' <summary>
        ''' The reply is read from the "out" element as plain text, and the contract declares no
        ''' inner structure for it, so any parsing is left to the caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getDadosProcesso(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Differs only in casing and suffix from solicitaLogon1 below. The two are separate
        ''' operations with different message shapes: this one sends one string, and the other uses
        ''' wrapper types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitaLogon(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Takes one string and returns one string, and nothing in the contract describes what the
        ''' reply contains.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitaListaIntimacaoAutoConfirmada(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Visual Basic passes arguments by position, so the first argument always goes out as in0
        ''' and the second as in1.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoCitacaoCiencia(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ConsultaNumeroProcesso(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Has the same one-string shape as ConfirmacaoLeituraIntimacaoAutoConfirmado. Calling the
        ''' wrong one compiles without error, so the method name is the only thing that tells them
        ''' apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ConfirmacaoLeituraCitacaoAutoConfirmado(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' This is the only operation that returns Boolean; every other reply is a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function logon(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> Boolean

        ''' <summary>
        ''' Same two-string shape as SolicitacaoIntimacaoAto; the operation element name is the only
        ''' difference on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoIntimacaoCiencia(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitaListaCitacoesAutoConfirmada(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Takes the same kind of Nullable(Of Integer) argument as
        ''' getAreasCompetenciasClassesEAssuntos, so in0 goes out as nil when it has no value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getAreasCompetenciasEClasses(ByVal in0 As System.Nullable(Of Integer)) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' This uses the same wrapper style as ConfirmaLogon1, in contrast to the string-based
        ''' SolicitaLogon.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function solicitaLogon1(ByVal request As solicitaLogonRequest) As solicitaLogonResponse

        ''' <summary>
        ''' Takes no arguments, so every call sends an identical request, and the result depends
        ''' only on the service side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getTiposDocDigital() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getCategoriasEClasses() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getTodosAssuntos() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Has the same shape as SolicitacaoCitacaoAutoConfirmada further down; only the element
        ''' name tells them apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoIntimacaoAutoConfirmada(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getComarcas() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Another operation with no arguments, so its request carries only the operation element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getForosEVaras() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' This operation and the next one have identical signatures and differ only by name, so a
        ''' mistaken call between them is not caught when the code compiles.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitaListaIntimacoesAguardandoCiencia(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitaListaCitacoesAguardandoCiencia(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function getTiposDiversas() As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' in0 and in1 are serialized in that order under their own element names, so the argument
        ''' order at the call site decides which value lands in which element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoCitacaoAto(ByVal in0 As String, ByVal in1 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoCitacaoAutoConfirmada(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' This operation and obterNumeroSajDoProcesso below each take one string and return one
        ''' string. The operation name alone decides which one the service runs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function obterNumeroUnificadoDoProcesso(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function obterNumeroSajDoProcesso(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' The reply is declared as String, so the contract puts no type on what comes back and
        ''' leaves any conversion to the caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function SolicitacaoQtdIntimacoes(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function obterDocumentoAnexoAoAto(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

        ''' <summary>
        ''' Like most operations here, this one keeps the empty Action and the "*" ReplyAction, so
        ''' the service dispatches on the body element and accepts any reply action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")> _
        Function ConsultaPeticao(ByVal in0 As String) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> String

    End Interface

End Namespace
