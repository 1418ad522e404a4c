' Contract for named parameters of a TJ process document: Adicionar returns a Boolean, and Obter
' fetches one by document and name, or all for a document.
Imports System.Collections.Generic
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
#Region "IProcessoTJDocumentoParametroServico"
    Public Interface IProcessoTJDocumentoParametroServico
        Function Adicionar(pProcessoTJ As ProcessoTJDocumentoParametro) As Boolean
        Function Obter(pDocumento As Int64, pNome As String) As ProcessoTJDocumentoParametro
        Function Obter(pDocumento As Int64) As List(Of ProcessoTJDocumentoParametro)
    End Interface
#End Region
End Namespace
