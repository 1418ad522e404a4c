' The message contracts of ServicoPJPortType's ConfirmaLogon1 and solicitaLogon1: the service's operations
' "ConfirmaLogon" and "solicitaLogon", whose names differ only in case from confirmaLogon and SolicitaLogon, so the
' client reaches them under other names and wraps their in0/out in these classes.
Namespace IXRORA.Negocio.WebServiceSAJ

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConfirmaLogon", WrapperNamespace:="ServicoPJ", IsWrapped:=True)>
    Public Class ConfirmaLogonRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="ServicoPJ", Order:=0)>
        Public in0 As String

        Public Sub New()
        End Sub

    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConfirmaLogonResponse", WrapperNamespace:="ServicoPJ", IsWrapped:=True)>
    Public Class ConfirmaLogonResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="ServicoPJ", Order:=0)>
        Public out As String

        Public Sub New()
        End Sub

    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="solicitaLogon", WrapperNamespace:="ServicoPJ", IsWrapped:=True)>
    Public Class solicitaLogonRequest

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="ServicoPJ", Order:=0)>
        Public in0 As String

        Public Sub New()
        End Sub

    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="solicitaLogonResponse", WrapperNamespace:="ServicoPJ", IsWrapped:=True)>
    Public Class solicitaLogonResponse

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="ServicoPJ", Order:=0)>
        Public out As String

        Public Sub New()
        End Sub

    End Class

End Namespace
