' Contract for TJ process documents found by process number and reference date, optionally
' narrowed to one Int64 document; Adicionar and Atualizar return a Boolean.
Imports System.Collections.Generic
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
#Region "IProcessoTJDocumentoServico"
    Public Interface IProcessoTJDocumentoServico
        Function Adicionar(pProcessoTJ As ProcessoTJDocumento) As Boolean
        Function Atualizar(pProcessoTJ As ProcessoTJDocumento) As Boolean
        Function Obter(pNumero As String, pDtReferencia As Date, pDocumento As Int64) As ProcessoTJDocumento
        Function Obter(pNumero As String, pDtReferencia As Date) As List(Of ProcessoTJDocumento)
        Function ObterVinculados(pNumero As String, pDtReferencia As Date, pDocumento As Int64) As List(Of ProcessoTJDocumento)
    End Interface
#End Region
End Namespace
