' Declares the service contract for Processo records: create, update, delete, load by code or
' distribution number, and queries for linked CertidaoDividaAtiva, Agenda entries and active
' processes. Adicionar and Atualizar each have an overload with an extra flag for people from the
' CDA, and both return an Integer. The batch members GerarProcessoEmLote, ConverterProcesso and
' ImportarPeticoesAR take a ControleProgresso so the caller can follow the work.
Imports System.Collections.Generic
Imports IXRORA.Dominio
Imports TORRAVO.Utils

Namespace IXRORA.Negocio

#Region "IProcessoServico"

    Public Interface IProcessoServico
        Function Adicionar(ByVal pProcesso As Processo, ByVal pPossuiIntegracaoSAJ As Boolean) As Integer
        ''' <summary>
        ''' Same as the two-argument form, plus the pIncluiPessoasDaCdaNoProcesso flag.
        ''' </summary>
        Function Adicionar(ByVal pProcesso As Processo, ByVal pPossuiIntegracaoSAJ As Boolean, ByVal pIncluiPessoasDaCdaNoProcesso As Boolean) As Integer
        Sub Excluir(ByVal pProcesso As Processo)
        Sub ExcluirDoAR(ByVal pProcesso As Processo)
        Function CarregarProcesso(ByVal pCodigoProcesso As Integer) As Processo
        Function CarregarProcessoPorDistribuicao(ByVal pNrDistribuicao As String) As Processo
        Function ObterCertidoesVinculadasAoProcesso(ByVal pCodigoProcesso As Integer) As IEnumerable(Of CertidaoDividaAtiva)
        Function Atualizar(ByVal pProcesso As Processo, ByVal pPossuiIntegracaoSAJ As Boolean) As Integer
        Function Atualizar(ByVal pProcesso As Processo, ByVal pPossuiIntegracaoSAJ As Boolean, ByVal pIncluiPessoasDaCdaNoProcesso As Boolean) As Integer
        ''' <summary>
        ''' pListaIDCertidoes holds CertidaoDividaAtiva objects, not integer ids.
        ''' </summary>
        Function GerarProcessoEmLote(pParemetros As DTOParametrosGeracaoProcesso, pListaIDCertidoes As IList(Of CertidaoDividaAtiva), pControleProgresso As ControleProgresso) As IEnumerable(Of DTOResultadoGeracaoProcessoLote)
        Function VerificaSeProcessoEExecucaoFiscal(ByVal pTipoAcao As Int32, ByVal pArea As Int32, pAssunto As Int32) As Boolean
        Function ObterAgendaPeloCodigoDoProcesso(ByVal pCodigoProcesso As Integer) As IEnumerable(Of Agenda)
        Sub AtualizarDadosPeticionamentoNoAR(ByVal pProcesso As Processo)
        Sub ConverterProcesso(controleProgresso As ControleProgresso)
        Function ConsultarPeticoesAR(ByVal pFiltroPeticao As DTOFiltroImportacaoProcesso) As IList(Of Processo)
        ''' <summary>
        ''' The ids here are plain Int32 values, and a single set of area, action type, subject and
        ''' organ codes is shared by every id in the call.
        ''' </summary>
        Function ImportarPeticoesAR(ByVal ids As IEnumerable(Of Int32), ByVal cdArea As Integer, ByVal cdTipoAcao As Integer, ByVal cdAssunto As Integer, ByVal cdOrgao As Integer, ByVal controleProgresso As ControleProgresso) As IList(Of DTOResultadoImportacaoPeticao)
        Sub ExcluirPessoasDoProcesso(pCodigoProcesso As Integer)
        Sub ExcluirVinculoProcessoPessoaTipoReuComCPFZerado(pCodigoProcesso As Integer)
        Sub AdicionaReusNoProcesso(codigoProcesso As Integer, codigoPessoa As Integer)
        Function ObterListaProcessosAtivosDoProcurador(codigoPessoa As Integer) As IEnumerable(Of Processo)
        Function ObterListaCodigoProcessosAtivos() As IEnumerable(Of Integer)
        Function ObterListaProcessosAtivosCompleto() As IEnumerable(Of Processo)
        ''' <summary>
        ''' Takes the same three arguments as the three-parameter Atualizar overload.
        ''' </summary>
        Function AtualizarDadosProcesso(pProcesso As Processo, pPossuiIntegracaoSAJ As Boolean, ByVal pIncluiPessoasDaCDANoProcesso As Boolean) As Integer
        Function SucumbenciaPorTipoAcaoEArea(pValorCausa As Decimal, pCodigoArea As Integer, pCodigoTipoAcao As Integer) As Decimal
    End Interface

#End Region

End Namespace
