' Client of the AR integration service ("GARMETIX AR - Integração"): 003's IPeticaoService over WCF, at the endpoint
' named PeticaoService of the application's configuration (binding configuration IntegracaoAR).
Imports DRAVIREL.Integracao.Contracts

Namespace DRAVIREL.Integracao.Proxies

    Public Class PeticaoProxy
        Inherits System.ServiceModel.ClientBase(Of IPeticaoService)
        Implements IPeticaoService

        Public Sub New()
            MyBase.New("PeticaoService")
        End Sub

        Public Function Obter(id As Integer) As PeticaoContract Implements IPeticaoService.Obter
            Return SemContexto(Function() Channel.Obter(id))
        End Function

        Public Function Consultar(filtoPeticoes As FiltrosPeticaoContract) As IList(Of PeticaoContract) Implements IPeticaoService.Consultar
            Return SemContexto(Function() Channel.Consultar(filtoPeticoes))
        End Function

        Public Function AtualizarPeticaoIntegrada(id As Integer) As Boolean Implements IPeticaoService.AtualizarPeticaoIntegrada
            Return SemContexto(Function() Channel.AtualizarPeticaoIntegrada(id))
        End Function

    End Class

End Namespace
