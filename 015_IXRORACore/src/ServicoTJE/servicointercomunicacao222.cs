#pragma warning disable 1591

namespace IXRORA.Core.ServicoTJE {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Name="servico-intercomunicacao-2.2.2", Namespace="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", ConfigurationName="ServicoTJE.servicointercomunicacao222")]
    public interface servicointercomunicacao222 {
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAvisosPendentes", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arAvisosPendentesResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        consultarAvisosPendentesResponse consultarAvisosPendentes(consultarAvisosPendentesRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAvisosPendentes", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arAvisosPendentesResponse")]
        System.Threading.Tasks.Task<consultarAvisosPendentesResponse> consultarAvisosPendentesAsync(consultarAvisosPendentesRequest request);
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarTeorComunicacao", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arTeorComunicacaoResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        consultarTeorComunicacaoResponse consultarTeorComunicacao(consultarTeorComunicacaoRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarTeorComunicacao", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arTeorComunicacaoResponse")]
        System.Threading.Tasks.Task<consultarTeorComunicacaoResponse> consultarTeorComunicacaoAsync(consultarTeorComunicacaoRequest request);
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarProcesso", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consultarPro" +
            "cessoResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        consultarProcessoResponse consultarProcesso(consultarProcessoRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarProcesso", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consultarPro" +
            "cessoResponse")]
        System.Threading.Tasks.Task<consultarProcessoResponse> consultarProcessoAsync(consultarProcessoRequest request);
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/entregarManifestacaoProcessual", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/entreg" +
            "arManifestacaoProcessualResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        entregarManifestacaoProcessualResponse entregarManifestacaoProcessual(entregarManifestacaoProcessualRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/entregarManifestacaoProcessual", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/entreg" +
            "arManifestacaoProcessualResponse")]
        System.Threading.Tasks.Task<entregarManifestacaoProcessualResponse> entregarManifestacaoProcessualAsync(entregarManifestacaoProcessualRequest request);
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAlteracao", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arAlteracaoResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        consultarAlteracaoResponse consultarAlteracao(consultarAlteracaoRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAlteracao", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" +
            "arAlteracaoResponse")]
        System.Threading.Tasks.Task<consultarAlteracaoResponse> consultarAlteracaoAsync(consultarAlteracaoRequest request);
        
        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/confirmarRecebimento", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/confirm" +
            "arRecebimentoResponse")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        confirmarRecebimentoResponse confirmarRecebimento(confirmarRecebimentoRequest request);

        // CODEGEN: Generating message contract since element name request from namespace http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/ is not marked nillable
        [System.ServiceModel.OperationContractAttribute(Action="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/confirmarRecebimento", ReplyAction="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/confirm" +
            "arRecebimentoResponse")]
        System.Threading.Tasks.Task<confirmarRecebimentoResponse> confirmarRecebimentoAsync(confirmarRecebimentoRequest request);
    }
}
#pragma warning restore 1591
