' Client of the AR integration service ("GARMETIX AR - Integração"): 003's ICertidaoDividaAtivaService over WCF, at
' the endpoint named CertidaoDividaAtivaService of the application's configuration (binding configuration
' IntegracaoAR, whose address the program's customisation rewrites).
Imports DRAVIREL.Integracao.Contracts

Namespace DRAVIREL.Integracao.Proxies

    Public Class CertidaoDividaAtivaProxy
        Inherits System.ServiceModel.ClientBase(Of ICertidaoDividaAtivaService)
        Implements ICertidaoDividaAtivaService

        Public Sub New()
            MyBase.New("CertidaoDividaAtivaService")
        End Sub

        Public Function ObterCertidaoDividaAtiva(filtrosCDA As FiltrosCertidaoDividaAtivaContract) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtiva
            Return Channel.ObterCertidaoDividaAtiva(filtrosCDA)
        End Function

        Public Function ObterListaCertidaoDividaAtivaPorID(listaCertidoesSelecionadas As IEnumerable(Of Integer)) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterListaCertidaoDividaAtivaPorID
            Return Channel.ObterListaCertidaoDividaAtivaPorID(listaCertidoesSelecionadas)
        End Function

        Public Function ObterCertidaoDividaAtivaPorId(idCDA As Integer) As CertidaoDividaAtivaContract Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtivaPorId
            Return Channel.ObterCertidaoDividaAtivaPorId(idCDA)
        End Function

        Public Function ObterCertidaoDividaAtivaPorAnoENumero(pAno As Short, pNumero As Integer, pCarregaXML As Boolean, pCarregaPDF As Boolean) As CertidaoDividaAtivaContract Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtivaPorAnoENumero
            Return Channel.ObterCertidaoDividaAtivaPorAnoENumero(pAno, pNumero, pCarregaXML, pCarregaPDF)
        End Function

        Public Function ObterXMLPorAnoENumero(pAno As Short, pNumero As Integer) As String Implements ICertidaoDividaAtivaService.ObterXMLPorAnoENumero
            Return Channel.ObterXMLPorAnoENumero(pAno, pNumero)
        End Function

        Public Function ObterXMLPorId(pId As Integer) As String Implements ICertidaoDividaAtivaService.ObterXMLPorId
            Return Channel.ObterXMLPorId(pId)
        End Function

        Public Function ObterPDFPorAnoENumero(pAno As Short, pNumero As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPorAnoENumero
            Return Channel.ObterPDFPorAnoENumero(pAno, pNumero)
        End Function

        Public Function ObterPDFPorId(pId As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPorId
            Return Channel.ObterPDFPorId(pId)
        End Function

        Public Function ObterPDFPeloXML(pXML As String, pAno As Short, pNumero As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPeloXML
            Return Channel.ObterPDFPeloXML(pXML, pAno, pNumero)
        End Function

        Public Sub AtualizarCDAIntegrada(idCDA As Integer) Implements ICertidaoDividaAtivaService.AtualizarCDAIntegrada
            Channel.AtualizarCDAIntegrada(idCDA)
        End Sub

        Public Sub AtualizarCDAIntegradaPorAnoNumero(ano As Short, numero As Integer) Implements ICertidaoDividaAtivaService.AtualizarCDAIntegradaPorAnoNumero
            Channel.AtualizarCDAIntegradaPorAnoNumero(ano, numero)
        End Sub

        Public Sub MarcaCDAComoNaoIntegrada(pIdCDA As Integer) Implements ICertidaoDividaAtivaService.MarcaCDAComoNaoIntegrada
            Channel.MarcaCDAComoNaoIntegrada(pIdCDA)
        End Sub

        Public Sub MarcaCDAComoNaoIntegradaPoAnoNumero(pAno As Short, pNumero As Integer) Implements ICertidaoDividaAtivaService.MarcaCDAComoNaoIntegradaPoAnoNumero
            Channel.MarcaCDAComoNaoIntegradaPoAnoNumero(pAno, pNumero)
        End Sub

        Public Sub AtualizarDadosPeticionamento(listaDadosPeticionamento As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.AtualizarDadosPeticionamento
            Channel.AtualizarDadosPeticionamento(listaDadosPeticionamento)
        End Sub

        Public Sub ExcluirDadosPeticionamento(pListaDadosPeticionamento As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.ExcluirDadosPeticionamento
            Channel.ExcluirDadosPeticionamento(pListaDadosPeticionamento)
        End Sub

        Public Function ValidarConfiguracoesDeIntegracao() As Boolean Implements ICertidaoDividaAtivaService.ValidarConfiguracoesDeIntegracao
            Return Channel.ValidarConfiguracoesDeIntegracao()
        End Function

        Public Sub ConverterPeticao(pListaPeticao As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.ConverterPeticao
            Channel.ConverterPeticao(pListaPeticao)
        End Sub

        Public Function ObterListaUltimaVersaoCDA(listaCDAContract As IList(Of CertidaoDividaAtivaContract)) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterListaUltimaVersaoCDA
            Return Channel.ObterListaUltimaVersaoCDA(listaCDAContract)
        End Function

    End Class

End Namespace
