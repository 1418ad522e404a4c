' Client of the AR integration service ("GARMETIX AR - Integração"): 003's ICertidaoDividaAtivaService over WCF, at
' the endpoint named CertidaoDividaAtivaService of the application's configuration (binding configuration
' IntegracaoAR, whose address the program's customisation rewrites).
Imports DRAVIREL.Integracao.Contracts

Namespace DRAVIREL.Integracao.Proxies

    ''' <summary>
    ''' Each contract operation is forwarded unchanged to the operation of the same name on Channel,
    ''' inside a lambda handed to SemContexto. No method adds checks, conversions or caching of its
    ''' own, so argument rules and failures are those of the service and of SemContexto.
    ''' </summary>
    Public Class CertidaoDividaAtivaProxy
        Inherits System.ServiceModel.ClientBase(Of ICertidaoDividaAtivaService)
        Implements ICertidaoDividaAtivaService

        ''' <summary>
        ''' As a ClientBase, an instance whose channel has faulted cannot be used again, and a new
        ''' proxy has to be built.
        ''' </summary>
        Public Sub New()
            MyBase.New("CertidaoDividaAtivaService")
        End Sub

        ''' <summary>
        ''' Operations with a result pass a Function lambda and return what SemContexto returns; the
        ''' operations without a result pass a Sub lambda instead.
        ''' </summary>
        Public Function ObterCertidaoDividaAtiva(filtrosCDA As FiltrosCertidaoDividaAtivaContract) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtiva
            Return SemContexto(Function() Channel.ObterCertidaoDividaAtiva(filtrosCDA))
        End Function

        Public Function ObterListaCertidaoDividaAtivaPorID(listaCertidoesSelecionadas As IEnumerable(Of Integer)) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterListaCertidaoDividaAtivaPorID
            Return SemContexto(Function() Channel.ObterListaCertidaoDividaAtivaPorID(listaCertidoesSelecionadas))
        End Function

        Public Function ObterCertidaoDividaAtivaPorId(idCDA As Integer) As CertidaoDividaAtivaContract Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtivaPorId
            Return SemContexto(Function() Channel.ObterCertidaoDividaAtivaPorId(idCDA))
        End Function

        ''' <summary>
        ''' pCarregaXML and pCarregaPDF go to the service as given; the proxy does not itself fetch
        ''' the XML or PDF.
        ''' </summary>
        Public Function ObterCertidaoDividaAtivaPorAnoENumero(pAno As Short, pNumero As Integer, pCarregaXML As Boolean, pCarregaPDF As Boolean) As CertidaoDividaAtivaContract Implements ICertidaoDividaAtivaService.ObterCertidaoDividaAtivaPorAnoENumero
            Return SemContexto(Function() Channel.ObterCertidaoDividaAtivaPorAnoENumero(pAno, pNumero, pCarregaXML, pCarregaPDF))
        End Function

        Public Function ObterXMLPorAnoENumero(pAno As Short, pNumero As Integer) As String Implements ICertidaoDividaAtivaService.ObterXMLPorAnoENumero
            Return SemContexto(Function() Channel.ObterXMLPorAnoENumero(pAno, pNumero))
        End Function

        Public Function ObterXMLPorId(pId As Integer) As String Implements ICertidaoDividaAtivaService.ObterXMLPorId
            Return SemContexto(Function() Channel.ObterXMLPorId(pId))
        End Function

        Public Function ObterPDFPorAnoENumero(pAno As Short, pNumero As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPorAnoENumero
            Return SemContexto(Function() Channel.ObterPDFPorAnoENumero(pAno, pNumero))
        End Function

        Public Function ObterPDFPorId(pId As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPorId
            Return SemContexto(Function() Channel.ObterPDFPorId(pId))
        End Function

        ''' <summary>
        ''' The XML text travels in the request together with year and number, and the PDF comes
        ''' back as bytes.
        ''' </summary>
        Public Function ObterPDFPeloXML(pXML As String, pAno As Short, pNumero As Integer) As Byte() Implements ICertidaoDividaAtivaService.ObterPDFPeloXML
            Return SemContexto(Function() Channel.ObterPDFPeloXML(pXML, pAno, pNumero))
        End Function

        ''' <summary>
        ''' The integrated mark is set by ID here or by year and number below, and cleared the same
        ''' two ways by the MarcaCDAComoNaoIntegrada pair.
        ''' </summary>
        Public Sub AtualizarCDAIntegrada(idCDA As Integer) Implements ICertidaoDividaAtivaService.AtualizarCDAIntegrada
            SemContexto(Sub() Channel.AtualizarCDAIntegrada(idCDA))
        End Sub

        Public Sub AtualizarCDAIntegradaPorAnoNumero(ano As Short, numero As Integer) Implements ICertidaoDividaAtivaService.AtualizarCDAIntegradaPorAnoNumero
            SemContexto(Sub() Channel.AtualizarCDAIntegradaPorAnoNumero(ano, numero))
        End Sub

        Public Sub MarcaCDAComoNaoIntegrada(pIdCDA As Integer) Implements ICertidaoDividaAtivaService.MarcaCDAComoNaoIntegrada
            SemContexto(Sub() Channel.MarcaCDAComoNaoIntegrada(pIdCDA))
        End Sub

        Public Sub MarcaCDAComoNaoIntegradaPoAnoNumero(pAno As Short, pNumero As Integer) Implements ICertidaoDividaAtivaService.MarcaCDAComoNaoIntegradaPoAnoNumero
            SemContexto(Sub() Channel.MarcaCDAComoNaoIntegradaPoAnoNumero(pAno, pNumero))
        End Sub

        ''' <summary>
        ''' The whole list of PeticaoContract goes in one call; the proxy neither splits it nor
        ''' checks it for Nothing.
        ''' </summary>
        Public Sub AtualizarDadosPeticionamento(listaDadosPeticionamento As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.AtualizarDadosPeticionamento
            SemContexto(Sub() Channel.AtualizarDadosPeticionamento(listaDadosPeticionamento))
        End Sub

        Public Sub ExcluirDadosPeticionamento(pListaDadosPeticionamento As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.ExcluirDadosPeticionamento
            SemContexto(Sub() Channel.ExcluirDadosPeticionamento(pListaDadosPeticionamento))
        End Sub

        ''' <summary>
        ''' Returns the service's answer as is, with no check added by the proxy.
        ''' </summary>
        Public Function ValidarConfiguracoesDeIntegracao() As Boolean Implements ICertidaoDividaAtivaService.ValidarConfiguracoesDeIntegracao
            Return SemContexto(Function() Channel.ValidarConfiguracoesDeIntegracao())
        End Function

        ''' <summary>
        ''' Like the other petition operations, this takes the list of PeticaoContract and returns
        ''' nothing.
        ''' </summary>
        Public Sub ConverterPeticao(pListaPeticao As IEnumerable(Of PeticaoContract)) Implements ICertidaoDividaAtivaService.ConverterPeticao
            SemContexto(Sub() Channel.ConverterPeticao(pListaPeticao))
        End Sub

        ''' <summary>
        ''' This operation takes an IList of contracts where the other list operations take
        ''' IEnumerable, so callers must pass a list type.
        ''' </summary>
        Public Function ObterListaUltimaVersaoCDA(listaCDAContract As IList(Of CertidaoDividaAtivaContract)) As IEnumerable(Of CertidaoDividaAtivaContract) Implements ICertidaoDividaAtivaService.ObterListaUltimaVersaoCDA
            Return SemContexto(Function() Channel.ObterListaUltimaVersaoCDA(listaCDAContract))
        End Function

    End Class

End Namespace
