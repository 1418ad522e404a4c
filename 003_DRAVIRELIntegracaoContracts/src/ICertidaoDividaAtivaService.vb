' Declares a WCF service contract whose operations all use request-reply. Records are addressed
' either by an Integer id or by an Int16 year with an Integer number, and several lookups come in
' both forms. Data comes back as contract objects, XML strings or PDF byte arrays. The Sub
' operations return no value, so a caller learns of failure only through a fault.
Imports System.ServiceModel
Imports System.ServiceModel.Web

''' <summary>
''' Operation names default to the method names, so renaming a method or its parameters changes the
''' wire contract that existing clients depend on.
''' </summary>
<ServiceContract()>
Public Interface ICertidaoDividaAtivaService

    <OperationContract()>
    Function ObterCertidaoDividaAtiva(filtrosCDA As FiltrosCertidaoDividaAtivaContract) As IEnumerable(Of CertidaoDividaAtivaContract)

    <OperationContract()>
    Function ObterListaCertidaoDividaAtivaPorID(listaCertidoesSelecionadas As IEnumerable(Of Integer)) As IEnumerable(Of CertidaoDividaAtivaContract)

    <OperationContract()>
    Function ObterCertidaoDividaAtivaPorId(idCDA As Integer) As CertidaoDividaAtivaContract

    ''' <summary>
    ''' The year is an Int16, so this overload and every other year-and-number overload accept only
    ''' -32768 to 32767.
    ''' </summary>
    <OperationContract()>
    Function ObterCertidaoDividaAtivaPorAnoENumero(pAno As Int16, pNumero As Integer, pCarregaXML As Boolean, pCarregaPDF As Boolean) As CertidaoDividaAtivaContract

    <OperationContract()>
    Function ObterXMLPorAnoENumero(pAno As Int16, pNumero As Integer) As String

    <OperationContract()>
    Function ObterXMLPorId(pId As Integer) As String

    <OperationContract()>
    Function ObterPDFPorAnoENumero(pAno As Int16, pNumero As Integer) As Byte()

    <OperationContract()>
    Function ObterPDFPorId(pId As Integer) As Byte()

    <OperationContract()>
    Function ObterPDFPeloXML(pXML As String, pAno As Int16, pNumero As Integer) As Byte()

    <OperationContract()>
    Sub AtualizarCDAIntegrada(idCDA As Integer)

    <OperationContract()>
    Sub AtualizarCDAIntegradaPorAnoNumero(ano As Int16, numero As Integer)

    <OperationContract()>
    Sub MarcaCDAComoNaoIntegrada(pIdCDA As Integer)

    <OperationContract()>
    Sub MarcaCDAComoNaoIntegradaPoAnoNumero(pAno As Int16, pNumero As Integer)

    <OperationContract()>
    Sub AtualizarDadosPeticionamento(listaDadosPeticionamento As IEnumerable(Of PeticaoContract))

    <OperationContract()>
    Sub ExcluirDadosPeticionamento(pListaDadosPeticionamento As IEnumerable(Of PeticaoContract))

    <OperationContract()>
    Function ValidarConfiguracoesDeIntegracao() As Boolean

    <OperationContract()>
    Sub ConverterPeticao(pListaPeticao As IEnumerable(Of PeticaoContract))

    <OperationContract()>
    Function ObterListaUltimaVersaoCDA(listaCDAContract As IList(Of CertidaoDividaAtivaContract)) As IEnumerable(Of CertidaoDividaAtivaContract)

End Interface
