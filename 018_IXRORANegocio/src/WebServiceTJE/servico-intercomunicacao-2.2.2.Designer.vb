Imports System.Xml.Serialization

Namespace IXRORA.Negocio.WebServiceTJE

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2", IncludeInSchema:=False)> _
    Public Enum ItemChoiceType

        identificadorAviso

        numeroProcesso
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2", IncludeInSchema:=False)> _
    Public Enum ItemsChoiceType

        documento

        incluirCabecalho

        incluirDocumentos
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadeDocumentoIdentificador

        CI

        CNH

        TE

        CN

        CC

        PAS

        CT

        RIC

        CMF

        PIS_PASEP

        CEI

        NIT

        CP

        [IF]

        OAB

        RJC

        RGE
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadeGeneroPessoa

        M

        F

        D
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadePoloProcessual

        AT

        PA

        TC

        FL

        TJ

        AD

        VI
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadeRelacionamentoProcessual

        CP

        RP

        TF

        AT

        [AS]
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadeRepresentanteProcessual

        A

        E

        M

        D

        P
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadeVinculacaoProcesso

        CX

        CT

        DP

        AR

        CD

        [OR]

        RR

        RG
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum modalidadesRelacionamentoPessoal

        P

        AP

        SP

        T

        C
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     System.ServiceModel.ServiceContractAttribute(Name:="servico-intercomunicacao-2.2.2", [Namespace]:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/", ConfigurationName:="WebServiceTJE.servicointercomunicacao222")> _
    Public Interface servicointercomunicacao222

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAvisosPendentes", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consultarAvisosPendentesResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function consultarAvisosPendentes(ByVal request As consultarAvisosPendentesRequest) As consultarAvisosPendentesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarTeorComunicacao", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consult" & _
            "arTeorComunicacaoResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function consultarTeorComunicacao(ByVal request As consultarTeorComunicacaoRequest) As consultarTeorComunicacaoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarProcesso", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consultarProcess" & _
            "oResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function consultarProcesso(ByVal request As consultarProcessoRequest) As consultarProcessoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/entregarManifestacaoProcessual", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/entre" & _
            "garManifestacaoProcessualResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function entregarManifestacaoProcessual(ByVal request As entregarManifestacaoProcessualRequest) As entregarManifestacaoProcessualResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/consultarAlteracao", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/consultarAlte" & _
            "racaoResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function consultarAlteracao(ByVal request As consultarAlteracaoRequest) As consultarAlteracaoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/confirmarRecebimento", ReplyAction:="http://www.cnj.jus.br/servico-intercomunicacao-2.2.2/servico-intercomunicacao-2.2.2/confirmarRece" & _
            "bimentoResponse")> _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)> _
        Function confirmarRecebimento(ByVal request As confirmarRecebimentoRequest) As confirmarRecebimentoResponse
    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum tipoOrgaoJulgadorInstancia

        ORIG

        REV

        ESP

        EXT

        ADM
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum tipoPrazo

        HOR

        DIA

        MES

        ANO

        DATA_CERTA

        SEMPRAZO
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.2558.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnj.jus.br/intercomunicacao-2.2.2")> _
    Public Enum tipoQualificacaoPessoa

        fisica

        juridica

        autoridade

        orgaorepresentacao
    End Enum

End Namespace
