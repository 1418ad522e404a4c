/*
 * These classes define XML exchanged with the SAJ web service, shaped by XmlSerializer attributes.
 * The envelope classes (Ajuizamento, PetDiversa, ConfirmaLogon, Intimacao, IntimacaoResposta)
 * share a root element named Message, which holds a MessageId header and a typed MessageBody. The
 * response roots named Foros, Foro and Assuntos carry arrays of reference data. Where an attribute
 * names an element or XML attribute, that name appears in the XML rather than the property name.
 * AssuntoWS reads itself by hand through IXmlSerializable and cannot be written out.
 */
using System;
using System.Xml;
using System.Xml.Serialization;

namespace IXRORA.Dominio.SAJ.Webservice
{
#pragma warning disable 1591

    /// <remarks/>
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace="", IsNullable=false)]
    public partial class Ajuizamento
    {
        /// <summary>
        /// Ajuizamento serializes as a Message root whose body carries one ProcessoWS under a
        /// Processo element.
        /// </summary>
        private MessageId messageIdField;
        private MessageBodyPetIni messageBodyField;

        public MessageId MessageId
        {
            get { return this.messageIdField; }
            set { this.messageIdField = value; }
        }

        /// <remarks/>
        public MessageBodyPetIni MessageBody
        {
            get { return this.messageBodyField; }
            set { this.messageBodyField = value; }
        }
    }

    public partial class MessageBodyPetIni
    {
        /// <summary>
        /// Holds the single ProcessoWS that MessageBodyPetIni writes as its Processo element.
        /// </summary>
        private ProcessoWS processoField;

        /// <remarks/>
        public ProcessoWS Processo
        {
            get { return this.processoField; }
            set { this.processoField = value; }
        }
    }


    /// <summary>
    /// Reads a Foro root whose repeated Area children fill the array. Areas, competencies and
    /// classes nest as AreaWS, CompetenciaWS and ClasseWS.
    /// </summary>
    [System.Xml.Serialization.XmlRootAttribute("Foro", Namespace = "", IsNullable = false)]
    public class AreasCompetenciasEClassesResposta
    {
        /// <summary>
        /// Naming the element makes each Area a direct child, with no wrapper element around the
        /// array.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("Area")]
        public AreaWS[] Area { get; set; }
    }

    /// <remarks/>
    public partial class AreaWS
    {
        /// <summary>
        /// The area code is kept as a string attribute, unlike the int codes of CompetenciaWS and
        /// ClasseWS.
        /// </summary>
        private string codigoField;

        /// <summary>
        /// Filled from repeated Competencia child elements.
        /// </summary>
        private CompetenciaWS[] competenciaField;

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Codigo
        {
            get { return this.codigoField; }
            set { this.codigoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Competencia")]
        public CompetenciaWS[] Competencia
        {
            get { return this.competenciaField; }
            set { this.competenciaField = value; }
        }
    }

    /// <summary>
    /// Reads an Assuntos root; AssuntoWS.ReadXml parses each Assunto child.
    /// </summary>
    [System.Xml.Serialization.XmlRootAttribute("Assuntos", Namespace = "", IsNullable = false)]
    public class AssuntosResposta
    {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Assunto")]
        public AssuntoWS[] Assunto { get; set; }
    }

    /// <remarks/>
    public partial class AssuntoWS : IXmlSerializable
    {
        /// <summary>
        /// Codigo, Descricao, CodigoPai and FlSelecionavel are filled only by ReadXml, from
        /// lower-case attributes rather than the property names.
        /// </summary>
        public int Codigo { get; set; }

        public string Descricao { get; set; }

        /// <summary>
        /// Stays null when the codigoPai attribute is missing or blank.
        /// </summary>
        public int? CodigoPai { get; set; }

        public string FlSelecionavel { get; set; }

        /// <summary>
        /// True only for the exact flag "S"; a missing flSelecionavel attribute leaves null and so
        /// gives false.
        /// </summary>
        public System.Boolean Selecionavel()
        {
            return FlSelecionavel == "S";
        }

        public System.Xml.Schema.XmlSchema GetSchema()
        {
            // No schema is offered; reading relies on ReadXml alone.
            return null;
        }

        public void ReadXml(System.Xml.XmlReader reader)
        {
            // Convert.ToInt32 turns a missing codigo attribute (null) into 0 and throws
            // FormatException on non-numeric text.
            Codigo = Convert.ToInt32(reader.GetAttribute("codigo"));
            Descricao = reader.GetAttribute("descricao");
            FlSelecionavel = reader.GetAttribute("flSelecionavel");

            // All attributes are read before reader.Read. After that call the reader no longer
            // sits on this element, and GetAttribute would not find them.
            var codigoPai = reader.GetAttribute("codigoPai");
            // Moving past the start tag hands control back to the serializer at the following
            // node.
            reader.Read();

            // IsNullOrEmpty guards against null before Trim, and the length check skips blank
            // text. So "12" sets CodigoPai to 12, while "" or "  " leave it null.
            if (!string.IsNullOrEmpty(codigoPai) && codigoPai.Trim().Length != 0)
            {
                CodigoPai = Convert.ToInt32(codigoPai);
            }            
        }

        public void WriteXml(System.Xml.XmlWriter writer)
        {
            // Serializing an AssuntoWS fails with NotSupportedException; the type is only read.
            throw new System.NotSupportedException();
        }
    }

    public class ClasseWS
    {
        /// <summary>
        /// Codigo and Descricao are XML attributes of each Classe element, and a non-numeric Codigo
        /// fails deserialization.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute()]
        public int Codigo { get; set; }

        [System.Xml.Serialization.XmlAttribute()]
        public string Descricao { get; set; }
    }

    public partial class CompetenciaWS
    {
        /// <summary>
        /// Codigo and Descricao are attributes, and the classes come as repeated Classe children.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute()]
        public int Codigo { get; set; }

        [System.Xml.Serialization.XmlAttribute()]
        public string Descricao { get; set; }
        
        [System.Xml.Serialization.XmlElementAttribute("Classe")]
        public ClasseWS[] Classe { get; set; }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace = "", IsNullable = false)]
    public partial class ConfirmaLogon
    {
        /// <summary>
        /// ConfirmaLogon wraps a body that holds the signed challenge string.
        /// </summary>
        private MessageId messageIdField;
        private ConfirmaLogonBody messageBodyField;

        /// <remarks/>
        public MessageId MessageId
        {
            get { return this.messageIdField; }
            set { this.messageIdField = value; }
        }

        /// <remarks/>
        public ConfirmaLogonBody MessageBody
        {
            get { return this.messageBodyField; }
            set { this.messageBodyField = value; }
        }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class ConfirmaLogonBody
    {
        /// <summary>
        /// XmlSerializer needs this parameterless constructor to create the body when reading.
        /// </summary>
        public ConfirmaLogonBody()
        {
        }

        /// <summary>
        /// Runs the parameterless constructor, then stores the signed challenge in DesafioAssinado.
        /// </summary>
        public ConfirmaLogonBody(string desafioAssinado):this()
        {
            this.DesafioAssinado = desafioAssinado;
        }

        public string DesafioAssinado { get; set; }
    }


    /// <summary>
    /// Reads a Foros root whose Foro children become ForoWS entries, each with its areas.
    /// </summary>
    [XmlRoot("Foros", Namespace = "", IsNullable = false)]
    public class ForosResposta
    {
        [XmlElement("Foro")]
        public ForoWS[] Foro { get; set; }
    }

    public class ForoVara
    {
        /// <summary>
        /// The lower-case elements cdForo, nmForo, cdVara and nmVara map to these properties; an
        /// absent int element leaves 0.
        /// </summary>
        [XmlElement("cdForo")]
        public int CodigoForo { get; set; }
        [XmlElement("nmForo")]
        public string NomeForo { get; set; }
        [XmlElement("cdVara")]
        public int CodigoVara { get; set; }
        [XmlElement("nmVara")]
        public string NomeVara { get; set; }
    }

    public partial class ForoWS
    {
        /// <summary>
        /// Codigo and Nome are attributes of the Foro element, and the int Codigo needs numeric
        /// text.
        /// </summary>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public int Codigo { get; set; }
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Nome { get; set; }

        /// <summary>
        /// Each area is serialized as a repeated "Area" child element.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("Area")]
        public AreaWS[] Area { get; set; }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace = "", IsNullable = false)]
    public partial class Intimacao
    {
        /// <summary>
        /// Intimacao serializes as a Message root with a MessageBodyIntimacao body.
        /// </summary>
        private MessageId messageIdField;
        private MessageBodyIntimacao messageBodyField;

        /// <remarks/>
        public MessageId MessageId
        {
            get { return this.messageIdField; }
            set { this.messageIdField = value; }
        }

        /// <remarks/>
        public MessageBodyIntimacao MessageBody
        {
            get { return this.messageBodyField; }
            set { this.messageBodyField = value; }
        }
    }

    /// <remarks/>
    public partial class MessageBodyIntimacao
    {
        /// <summary>
        /// An element missing from the body leaves the matching field null.
        /// </summary>
        private Resposta respostaField;
        private ForoVara foroVaraField;
        private ConfirmacaoRecebimento confirmacaoRecebimentoField;

        /// <remarks/>
        public Resposta Resposta
        {
            get { return this.respostaField; }
            set { this.respostaField = value; }
        }

        public ForoVara ForoVara
        {
            get { return this.foroVaraField; }
            set { this.foroVaraField = value; }
        }

        /// <remarks/>
        public ConfirmacaoRecebimento ConfirmacaoRecebimento
        {
            get { return this.confirmacaoRecebimentoField; }
            set { this.confirmacaoRecebimentoField = value; }
        }
    }

    /// <remarks/>
    public partial class ConfirmacaoRecebimento
    {
        /// <summary>
        /// cdAto is an int here but a string in IntimacaoRespostaConteudo, so only numeric codes
        /// can be read into this class.
        /// </summary>
        private int codigoAtoField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("cdAto")]
        public int CodigoAto
        {
            get { return this.codigoAtoField; }
            set { this.codigoAtoField = value; }
        }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace="", IsNullable=false)]
    public partial class IntimacaoResposta
    {
        /// <summary>
        /// This envelope's body carries one IntimacaoRespostaConteudo, and an XML-DSig Signature
        /// element sits beside the body.
        /// </summary>
        private MessageId messageIdField;

        private IntimacaoRespostaBody messageBodyField;

        /// <summary>
        /// Typed as object in the xmldsig namespace, so no fixed structure is imposed on the
        /// signature content.
        /// </summary>
        private object signatureField;
        
        /// <remarks/>
        public MessageId MessageId
        {
            get { return this.messageIdField; }
            set { this.messageIdField = value; }
        }
        
        /// <remarks/>
        public IntimacaoRespostaBody MessageBody
        {
            get { return this.messageBodyField; }
            set { this.messageBodyField = value; }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Namespace="http://www.w3.org/2000/09/xmldsig#")]
        public object Signature
        {
            get { return this.signatureField; }
            set { this.signatureField = value; }
        }
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class IntimacaoRespostaBody
    {
        /// <summary>
        /// The single Resposta element of the body.
        /// </summary>
        private IntimacaoRespostaConteudo resposta;

        /// <remarks/>
        public IntimacaoRespostaConteudo Resposta
        {
            get { return this.resposta; }
            set { this.resposta = value; }
        }
    }

    public partial class IntimacaoRespostaConteudo
    {
        /// <summary>
        /// Mensagem, ForoVara, Classe, Assunto, OutrosNumeros and DocumentosAnexos are nested child
        /// elements. The other fields map to the short cd, de, nu and dt element names given on
        /// each property.
        /// </summary>
        private Mensagem mensagemField;
        private string codigoAtoField;
        private ForoVara foroVaraField;
        private ClasseIntimacao classeField;
        private AssuntoIntimacao assuntoField;
        private string numeroProcessoField;
        private OutrosNumeros outrosNumerosField;
        /// <summary>
        /// nuDiasPrazo and cdMovimentacao are ints: an absent element leaves 0, while empty or
        /// non-numeric text fails deserialization.
        /// </summary>
        private int diasPrazoField;
        /// <summary>
        /// DataType date reads and writes only the date part, in yyyy-MM-dd form, and any time of
        /// day is dropped.
        /// </summary>
        private System.DateTime dataDisponibilizacaoField;
        private System.DateTime dataMovimentacaoField;
        private int codigoMovimentacaoField;
        private string descricaoMovimentacaoField;
        private string complementoField;
        private DocumentosAnexos documentosAnexosField;

        /// <remarks/>
        public Mensagem Mensagem
        {
            get { return this.mensagemField; }
            set { this.mensagemField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("cdAto")]
        public string CodigoAto
        {
            get { return this.codigoAtoField; }
            set { this.codigoAtoField = value; }
        }

        /// <remarks/>
        public ForoVara ForoVara
        {
            get { return this.foroVaraField; }
            set { this.foroVaraField = value; }
        }

        /// <remarks/>
        public ClasseIntimacao Classe
        {
            get { return this.classeField; }
            set { this.classeField = value; }
        }

        /// <remarks/>
        public AssuntoIntimacao Assunto
        {
            get { return this.assuntoField; }
            set { this.assuntoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("nuProcesso")]
        public string NumeroProcesso
        {
            get { return this.numeroProcessoField; }
            set { this.numeroProcessoField = value; }
        }

        /// <remarks/>
        public OutrosNumeros OutrosNumeros
        {
            get { return this.outrosNumerosField; }
            set { this.outrosNumerosField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("nuDiasPrazo")]
        public int DiasPrazo
        {
            get { return this.diasPrazoField; }
            set { this.diasPrazoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("dtDisponibilizacao", DataType="date")]
        public System.DateTime DataDisponibilizacao
        {
            get { return this.dataDisponibilizacaoField; }
            set { this.dataDisponibilizacaoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("dtMovimentacao", DataType="date")]
        public System.DateTime DataMovimentacao
        {
            get { return this.dataMovimentacaoField; }
            set { this.dataMovimentacaoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("cdMovimentacao")]
        public int CodigoMovimentacao
        {
            get { return this.codigoMovimentacaoField; }
            set { this.codigoMovimentacaoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("deMovimentacao")]
        public string DescricaoMovimentacao
        {
            get { return this.descricaoMovimentacaoField; }
            set { this.descricaoMovimentacaoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("deComplemento")]
        public string Complemento
        {
            get { return this.complementoField; }
            set { this.complementoField = value; }
        }

        /// <remarks/>
        public DocumentosAnexos DocumentosAnexos
        {
            get { return this.documentosAnexosField; }
            set { this.documentosAnexosField = value; }
        }
    }

    /// <remarks/>
    public partial class ClasseIntimacao
    {
        /// <summary>
        /// Classe content comes as cdClasse and deClasse child elements, not as attributes as in
        /// ClasseWS.
        /// </summary>
        private int codigoField;

        private string descricaoField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("cdClasse")]
        public int Codigo
        {
            get { return this.codigoField; }
            set { this.codigoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("deClasse")]
        public string Descricao
        {
            get { return this.descricaoField; }
            set { this.descricaoField = value; }
        }
    }

    /// <remarks/>
    public partial class AssuntoIntimacao
    {
        /// <summary>
        /// Assunto content comes as cdAssunto and deAssunto child elements.
        /// </summary>
        private int codigoField;

        private string descricaoField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("cdAssunto")]
        public int Codigo
        {
            get { return this.codigoField; }
            set { this.codigoField = value; }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("deAssunto")]
        public string Descricao
        {
            get { return this.descricaoField; }
            set { this.descricaoField = value; }
        }
    }

    /// <remarks/>
    public partial class OutrosNumeros
    {
        /// <summary>
        /// Each nuOutroNumero child adds one string to the array, with no inner wrapper.
        /// </summary>
        private string[] outroNumeroField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("nuOutroNumero")]
        public string[] OutroNumero
        {
            get { return this.outroNumeroField; }
            set { this.outroNumeroField = value; }
        }
    }

    /// <remarks/>
    public partial class DocumentosAnexos
    {
        /// <summary>
        /// Each nuDocumento child adds one string, so the numbers stay as text.
        /// </summary>
        private string[] documentoField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("nuDocumento")]
        public string[] Documento
        {
            get { return this.documentoField; }
            set { this.documentoField = value; }
        }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace = "", IsNullable = false)]
    public partial class PetDiversa
    {
        /// <summary>
        /// PetDiversa serializes as a Message root with a MessageBodyPetInter body.
        /// </summary>
        private MessageId messageIdField;
        private MessageBodyPetInter messageBodyField;

        public MessageId MessageId
        {
            get { return this.messageIdField; }
            set { this.messageIdField = value; }
        }

        /// <remarks/>
        public MessageBodyPetInter MessageBody
        {
            get { return this.messageBodyField; }
            set { this.messageBodyField = value; }
        }
    }

    /// <remarks/>
    public partial class MessageBodyPetInter
    {
        /// <summary>
        /// Peticao and Partes are single child elements whose types supply their content.
        /// </summary>
        private PeticaoWS peticaoField;
        private PartesWS partesField;


        /// <remarks/>
        public PeticaoWS Peticao
        {
            get { return this.peticaoField; }
            set { this.peticaoField = value; }
        }

        /// <remarks/>
        public PartesWS Partes
        {
            get { return this.partesField; }
            set { this.partesField = value; }
        }

        /// <summary>
        /// With no XmlElement attribute, the list serializes as a Documentos wrapper holding one
        /// Documento element per item.
        /// </summary>
        public System.Collections.Generic.List<Documento> Documentos { get; set; }
    }

    /// <remarks/>
    public partial class PartesWS
    {
        /// <summary>
        /// Holds one Parte element, not an array.
        /// </summary>
        private ParteWS parteField;

        /// <remarks/>
        public ParteWS Parte
        {
            get {
                return this.parteField;
            }
            set {
                this.parteField = value;
            }
        }

    }

    /// <remarks/>
    public partial class ParteWS
    {
        /// <summary>
        /// Tipo and Nome are string attributes of the Parte element.
        /// </summary>
        private string tipoField;

        private string nomeField;

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Tipo {
            get {
                return this.tipoField;
            }
            set {
                this.tipoField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Nome {
            get {
                return this.nomeField;
            }
            set {
                this.nomeField = value;
            }
        }
    }

    /// <remarks/>
    public partial class Documento
    {
        /// <summary>
        /// Tipo is an int attribute and Nome a string attribute of each Documento element.
        /// </summary>
        private int tipoField;

        private string nomeField;

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public int Tipo {
            get {
                return this.tipoField;
            }
            set {
                this.tipoField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string Nome {
            get {
                return this.nomeField;
            }
            set {
                this.nomeField = value;
            }
        }
    }
#pragma warning restore 1591
}
