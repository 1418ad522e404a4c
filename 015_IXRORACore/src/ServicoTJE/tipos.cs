/*
 * Declares the MNI 2.2.2 data of a manifestation delivery as XmlSerializer classes. The request
 * holds credentials, the process number, a header of poles, parties, subjects and parameters, and
 * the documents with their signatures; the reply holds the outcome, the protocol and the receipt.
 * The request and the reply sit in the service-types namespace and all nested types in the
 * intercomunicacao namespace. Optional value-type members travel with a matching Specified flag
 * that the filling code must set, while value types without such a flag are always written.
 */
using System;
using System.Xml.Serialization;

namespace IXRORA.Core.ServicoTJE
{
    // The CNJ MNI 2.2.2 data types that PeticionamentoTJEServico and CertificateHelper fill, with the
    // members they set, as the VB proxy of 018 (WebServiceTJE) declares them.

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")]
    public class tipoEntregarManifestacaoProcessual
    {
        /// <summary>
        /// Order fixes the sequence in which XmlSerializer writes and expects the child elements;
        /// once one member of a class has an Order, every element member of that class needs one.
        /// </summary>
        [XmlElement(Order = 0)]
        public string idManifestante { get; set; }

        [XmlElement(Order = 1)]
        public string senhaManifestante { get; set; }

        [XmlElement(Order = 2)]
        public string numeroProcesso { get; set; }

        /// <summary>
        /// Only a tipoCabecalhoProcesso may be stored here, written as dadosBasicos; any other type
        /// makes serialization throw, and null writes no element.
        /// </summary>
        [XmlElement("dadosBasicos", typeof(tipoCabecalhoProcesso), Order = 3)]
        public object Item { get; set; }

        /// <summary>
        /// An array marked with XmlElement is written as repeated documento elements with no
        /// wrapping element; a null or empty array writes none.
        /// </summary>
        [XmlElement("documento", Order = 4)]
        public tipoDocumento[] documento { get; set; }

        /// <summary>
        /// Dates travel as strings, so their format is whatever the filling code puts in.
        /// </summary>
        [XmlElement(Order = 5)]
        public string dataEnvio { get; set; }

        [XmlElement("parametros", Order = 6)]
        public tipoParametro[] parametros { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/tipos-servico-intercomunicacao-2.2.2")]
    public class tipoEntregarManifestacaoProcessualResposta
    {
        [XmlElement(Order = 0)]
        public bool sucesso { get; set; }

        [XmlElement(Order = 1)]
        public string mensagem { get; set; }

        [XmlElement(Order = 2)]
        public string protocoloRecebimento { get; set; }

        [XmlElement(Order = 3)]
        public string dataOperacao { get; set; }

        /// <summary>
        /// The receipt arrives as base64 text and is decoded into these bytes.
        /// </summary>
        [XmlElement(DataType = "base64Binary", Order = 4)]
        public byte[] recibo { get; set; }

        [XmlElement("parametro", Order = 5)]
        public tipoParametro[] parametro { get; set; }
    }

    /// <summary>
    /// Carries a name and a value as attributes; the same type serves the request's parametros, the
    /// reply's parametro and the header's outroParametro.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoParametro
    {
        [XmlAttribute]
        public string nome { get; set; }

        [XmlAttribute]
        public string valor { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoCabecalhoProcesso
    {
        /// <summary>
        /// The polo, assunto and prioridade arrays each become repeated elements, in that order,
        /// ahead of outroParametro.
        /// </summary>
        [XmlElement("polo", Order = 0)]
        public tipoPoloProcessual[] polo { get; set; }

        [XmlElement("assunto", Order = 1)]
        public tipoAssuntoProcessual[] assunto { get; set; }

        [XmlElement("prioridade", Order = 2)]
        public string[] prioridade { get; set; }

        [XmlElement("outroParametro", Order = 3)]
        public tipoParametro[] outroParametro { get; set; }

        /// <summary>
        /// Written only when valorCausaSpecified is true; with the flag false, even a nonzero value
        /// is left out.
        /// </summary>
        [XmlElement(Order = 4)]
        public double valorCausa { get; set; }

        [XmlIgnore]
        public bool valorCausaSpecified { get; set; }

        /// <summary>
        /// There is no Specified flag for this member, so nivelSigilo is always written, as 0 when
        /// never set; classeProcessual behaves the same way.
        /// </summary>
        [XmlAttribute]
        public int nivelSigilo { get; set; }

        /// <summary>
        /// Left out unless competenciaSpecified is true.
        /// </summary>
        [XmlAttribute]
        public int competencia { get; set; }

        [XmlIgnore]
        public bool competenciaSpecified { get; set; }

        [XmlAttribute]
        public string numero { get; set; }

        [XmlAttribute]
        public string codigoLocalidade { get; set; }

        [XmlAttribute]
        public int classeProcessual { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoPoloProcessual
    {
        [XmlElement("parte", Order = 0)]
        public tipoParte[] parte { get; set; }

        /// <summary>
        /// Enum attributes are written by member name; with poloSpecified false, the attribute is
        /// omitted.
        /// </summary>
        [XmlAttribute]
        public modalidadePoloProcessual polo { get; set; }

        [XmlIgnore]
        public bool poloSpecified { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoParte
    {
        [XmlElement("pessoa", typeof(tipoPessoa), Order = 0)]
        public object Item { get; set; }

        [XmlElement("advogado", Order = 1)]
        public tipoRepresentanteProcessual[] advogado { get; set; }

        /// <summary>
        /// A party can nest related parties of its own type, written as pessoaProcessualRelacionada
        /// children.
        /// </summary>
        [XmlElement("pessoaProcessualRelacionada", Order = 2)]
        public tipoParte[] pessoaProcessualRelacionada { get; set; }

        [XmlAttribute]
        public modalidadeRelacionamentoProcessual relacionamentoProcessual { get; set; }

        [XmlIgnore]
        public bool relacionamentoProcessualSpecified { get; set; }

        /// <summary>
        /// intimacaoPendente and assistenciaJudiciaria are written only when their own Specified
        /// flags are set; otherwise the attribute is absent rather than 0 or false.
        /// </summary>
        [XmlAttribute]
        public int intimacaoPendente { get; set; }

        [XmlIgnore]
        public bool intimacaoPendenteSpecified { get; set; }

        [XmlAttribute]
        public bool assistenciaJudiciaria { get; set; }

        [XmlIgnore]
        public bool assistenciaJudiciariaSpecified { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoPessoa
    {
        [XmlElement("documento", Order = 0)]
        public tipoDocumentoIdentificacao[] documento { get; set; }

        [XmlElement("endereco", Order = 1)]
        public tipoEndereco[] endereco { get; set; }

        /// <summary>
        /// A C# member cannot share the name of its class, so the property carries a suffix while
        /// the XML attribute keeps the name tipoPessoa.
        /// </summary>
        [XmlAttribute("tipoPessoa")]
        public tipoQualificacaoPessoa tipoPessoa1 { get; set; }

        [XmlAttribute]
        public string numeroDocumentoPrincipal { get; set; }

        [XmlAttribute]
        public string nacionalidade { get; set; }

        [XmlAttribute]
        public string estadoNatural { get; set; }

        [XmlAttribute]
        public modalidadeGeneroPessoa sexo { get; set; }

        [XmlAttribute]
        public string nome { get; set; }

        [XmlAttribute]
        public string nomeGenitor { get; set; }

        [XmlAttribute]
        public string dataNascimento { get; set; }

        [XmlAttribute]
        public string nomeGenitora { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoDocumentoIdentificacao
    {
        [XmlAttribute]
        public string codigoDocumento { get; set; }

        [XmlAttribute]
        public string emissorDocumento { get; set; }

        [XmlAttribute]
        public modalidadeDocumentoIdentificador tipoDocumento { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoEndereco
    {
        [XmlElement(Order = 0)]
        public string logradouro { get; set; }

        [XmlElement(Order = 1)]
        public string bairro { get; set; }

        [XmlElement(Order = 2)]
        public string cidade { get; set; }

        [XmlElement(Order = 3)]
        public string estado { get; set; }

        [XmlElement(Order = 4)]
        public string pais { get; set; }

        [XmlAttribute]
        public string cep { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoRepresentanteProcessual
    {
        [XmlElement("endereco", Order = 0)]
        public tipoEndereco[] endereco { get; set; }

        /// <summary>
        /// Without a Specified flag, intimacao is always written, as false when unset.
        /// </summary>
        [XmlAttribute]
        public bool intimacao { get; set; }

        [XmlAttribute]
        public modalidadeRepresentanteProcessual tipoRepresentante { get; set; }

        [XmlAttribute]
        public string numeroDocumentoPrincipal { get; set; }

        [XmlAttribute]
        public string nome { get; set; }

        [XmlAttribute]
        public string inscricao { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoAssuntoProcessual
    {
        [XmlElement("assuntoLocal", typeof(tipoAssuntoLocal), Order = 0)]
        public object Item { get; set; }

        /// <summary>
        /// principal is always written; a subject left unset goes out as false.
        /// </summary>
        [XmlAttribute]
        public bool principal { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoAssuntoLocal
    {
        [XmlAttribute]
        public string descricao { get; set; }

        /// <summary>
        /// Both codes are always written, as 0 when unset.
        /// </summary>
        [XmlAttribute]
        public int codigoPaiNacional { get; set; }

        [XmlAttribute]
        public int codigoAssunto { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoDocumento
    {
        /// <summary>
        /// The document's bytes are written as base64 text in conteudo.
        /// </summary>
        [XmlElement(DataType = "base64Binary", Order = 0)]
        public byte[] conteudo { get; set; }

        [XmlElement("assinatura", Order = 1)]
        public tipoAssinatura[] assinatura { get; set; }

        [XmlAttribute]
        public int nivelSigilo { get; set; }

        /// <summary>
        /// When nivelSigiloSpecified is false, the document's nivelSigilo attribute is omitted.
        /// </summary>
        [XmlIgnore]
        public bool nivelSigiloSpecified { get; set; }

        [XmlAttribute]
        public string tipoDocumentoLocal { get; set; }

        [XmlAttribute]
        public string descricao { get; set; }

        [XmlAttribute]
        public string idDocumento { get; set; }

        /// <summary>
        /// Renamed in the same way as tipoPessoa1: the attribute on the wire is tipoDocumento.
        /// </summary>
        [XmlAttribute("tipoDocumento")]
        public string tipoDocumento1 { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoAssinatura
    {
        [XmlElement("signatarioLogin", Order = 0)]
        public tipoSignatarioSimples[] signatarioLogin { get; set; }

        [XmlAttribute]
        public string algoritmoHash { get; set; }

        /// <summary>
        /// cadeiaCertificado, assinatura and dataAssinatura are plain strings written as
        /// attributes, so their encoding is left to the code that fills them.
        /// </summary>
        [XmlAttribute]
        public string cadeiaCertificado { get; set; }

        [XmlAttribute]
        public string assinatura { get; set; }

        [XmlAttribute]
        public string dataAssinatura { get; set; }
    }

    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public class tipoSignatarioSimples
    {
        [XmlAttribute]
        public string identificador { get; set; }

        [XmlAttribute]
        public string dataHora { get; set; }
    }

    /// <summary>
    /// Values go on the wire as the member names exactly as written, PIS_PASEP for example, since
    /// no member is renamed with XmlEnum.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadeDocumentoIdentificador
    {
        CI,
        CNH,
        TE,
        CN,
        CC,
        PAS,
        CT,
        RIC,
        CMF,
        PIS_PASEP,
        CEI,
        NIT,
        CP,
        IF,
        OAB,
        C
    }
}
