Imports System.Runtime.InteropServices
Imports System.ServiceModel

''' <summary>
''' Mensageiro: Interface
''' </summary>
<ComVisible(False)> _
<ServiceContract(SessionMode:=SessionMode.Required)> _
Public Interface IMensageiro
    ''' <summary>
    ''' Inclui SMS: Incui uma mensagem na fila
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub IncluirSms(ByVal telefone As String, ByVal mensagem As String)

End Interface
