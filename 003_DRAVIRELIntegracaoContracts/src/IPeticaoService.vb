' Declares a WCF contract with three operations: one record by id, a filtered list, and a Boolean
' result for an id.
Imports System.ServiceModel
Imports System.ServiceModel.Web

<ServiceContract()>
Public Interface IPeticaoService

    <OperationContract()>
    Function Obter(id As Integer) As PeticaoContract

    <OperationContract()>
    Function Consultar(filtoPeticoes As FiltrosPeticaoContract) As IList(Of PeticaoContract)

    <OperationContract()>
    Function AtualizarPeticaoIntegrada(id As Integer) As Boolean

End Interface
