' Contract for sending a manifestation to the TJE web service, with pEmProducao per call and
' ConfiguraAmbienteProducao for setup.
Namespace IXRORA.Negocio

#Region "IWebServiceTJE"

    Public Interface IWebServiceTJEServico

        Function AjuizaProcessoTJE(ByVal pEmProducao As Boolean, ByVal dados As WebServiceTJE.tipoEntregarManifestacaoProcessual) As WebServiceTJE.tipoEntregarManifestacaoProcessualResposta
        Sub ConfiguraAmbienteProducao()

    End Interface

#End Region

End Namespace
