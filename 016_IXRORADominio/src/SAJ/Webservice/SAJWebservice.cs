/*
 * XML-serializable shapes for exchanges with the SAJ web service. On the request side there are
 * petitions, and a case filing that carries its active and passive parties, each person's address
 * and document, and debt certificates (CDA) with their registration terms. On the reply side there
 * are messages with challenge and protocol, a logon envelope, and lists of document and
 * miscellaneous types. Scalars are mostly written as XML attributes, while nested objects and
 * lists become child elements. Dates are held as DateTime under XmlIgnore and exposed as
 * yyyy-MM-dd strings.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Globalization;

namespace IXRORA.Dominio.SAJ.Webservice
{
    public class PeticaoWS
    {
        [XmlAttribute]
        public string Processo { get; set; }
        [XmlAttribute]
        public int Foro { get; set; }
        [XmlAttribute]
        public string NomePeticao { get; set; }
        /// <summary>
        /// Tipo has no XmlAttribute, so it is written as a child element, unlike the other members.
        /// </summary>
        public int Tipo { get; set; }
    }

    public class ProcessoWS
    {
        [XmlAttribute]
        public int Foro { get; set; }
        [XmlAttribute]
        public string ValorCausa { get; set; }
        [XmlAttribute]
        public string NomePeticaoInicial { get; set; }
        [XmlAttribute]
        public int Competencia { get; set; }
        public int Classe { get; set; }
        public int AssuntoPrincipal { get; set; }
        /// <summary>
        /// Partes is not created by the constructor and stays null until a caller assigns it.
        /// </summary>
        public PartesAtivasPassivas Partes { get; set; }
        public List<CDA> CDAs { get; set; }
        /// <summary>
        /// Creating the list here lets callers add CDAs at once without a null check.
        /// </summary>
        public ProcessoWS()
        {
            CDAs = new List<CDA>();
        }
    }

    public class PartesAtivasPassivas
    {
        public List<Parte> PartesAtivas { get; set; }
        public List<Parte> PartesPassivas { get; set; }
        public PartesAtivasPassivas()
        {
            PartesAtivas = new List<Parte>();
            PartesPassivas = new List<Parte>();
        }
    }

    public class Parte
    {
        /// <summary>
        /// Written as the attribute ParteID rather than ID.
        /// </summary>
        [XmlAttribute("ParteID")]
        public int ID {get; set;}
        public PessoaWS Pessoa { get; set; }

        public Parte() { }
        /// <summary>
        /// Chains to the parameterless constructor, which the serializer also needs in order to
        /// build instances when reading.
        /// </summary>
        public Parte(int id, PessoaWS pessoa) : this()
        {
            ID = id;
            Pessoa = pessoa;
        }
    }

    public class PessoaWS
    {
        [XmlAttribute]
        public string Nome { get; set; }
        [XmlAttribute]
        public string Genero { get; set; }
        [XmlAttribute]
        public string TipoPessoa { get; set; }

        public EnderecoWS Endereco { get; set; }
        public DocumentoWS Documento { get; set; }

        public PessoaWS() { }
        public PessoaWS(string nome, string genero, string tipoPessoa) : this()
        {
            Nome = nome;
            Genero = genero;
            TipoPessoa = tipoPessoa;
        }
    }

    public class EnderecoWS
    {
        [XmlAttribute]
        public string Logradouro { get; set; }
        [XmlAttribute]
        public string Numero { get; set; }
        [XmlAttribute]
        public string Complemento { get; set; }
        [XmlAttribute]
        public string Bairro { get; set; }
        [XmlAttribute]
        public string Municipio { get; set; }
        [XmlAttribute]
        public string UF { get; set; }
        [XmlAttribute]
        public string CEP { get; set; }
    }

    public class DocumentoWS
    {
        [XmlAttribute]
        public string Tipo { get; set; }
        [XmlAttribute]
        public string Numero { get; set; }
    }

    public class CDA
    {
        [XmlAttribute]
        public int Numero { get; set; }
        /// <summary>
        /// Holds the actual date; the serializer skips it and writes the Data string instead.
        /// </summary>
        [XmlIgnore]
        public DateTime DataNonSerialize { get; set; }
        [XmlAttribute]
        public string Data {
            get { 
                // The invariant culture with a fixed pattern gives the same text on any machine,
                // whatever the thread culture.
                var formatoEsperado = "yyyy-MM-dd";
                return DataNonSerialize.ToString(formatoEsperado, CultureInfo.InvariantCulture); 
            }
            // Parsing uses the current culture. A yyyy-MM-dd value produced by the getter reads
            // back, but a string that cannot be parsed throws, and so does null.
            set { DataNonSerialize = DateTime.Parse(value); }
        }
        [XmlAttribute]
        public string Valor { get; set; }
        [XmlIgnore]
        public DateTime DataAtualizacaoNonSerialize { get; set; }
        [XmlAttribute]
        public string DataAtualizacao {
            get { 
                var formatoEsperado = "yyyy-MM-dd";
                return DataAtualizacaoNonSerialize.ToString(formatoEsperado, CultureInfo.InvariantCulture); 
            }
            set { DataAtualizacaoNonSerialize = DateTime.Parse(value); }
        }
        [XmlAttribute]
        public string ValorAtualizado { get; set; }
        [XmlAttribute]
        public string NomeDocumento { get; set; }

        public List<TermoInscricao> TermosInscricao { get; set; }

        public CDA()
        {
            TermosInscricao = new List<TermoInscricao>();
        }
        /// <summary>
        /// Both the issue date and the update date start as the same value;
        /// DataAtualizacaoNonSerialize must be set afterwards if they differ.
        /// </summary>
        public CDA(int numero, DateTime data, string valor, string valorAtualizado, string nomeDocumento)
            : this()
        {
            Numero = numero;
            DataNonSerialize = data;
            DataAtualizacaoNonSerialize = data;
            NomeDocumento = nomeDocumento;
            Valor = valor;
            ValorAtualizado = valorAtualizado;
        }
        /// <summary>
        /// Each term added this way gets CredTributario "S" from the TermoInscricao constructor
        /// chain.
        /// </summary>
        public void AdicionarTermoInscricao(int numero, DateTime data, string valor)
        {
            TermosInscricao.Add(new TermoInscricao(numero, data, valor));
        }
    }

    public class TermoInscricao
    {
        [XmlAttribute]
        public string CredTributario { get; set; }
        [XmlAttribute]
        public int Numero { get; set; }
        [XmlIgnore]
        public DateTime DataNonSerialize { get; set; }
        [XmlAttribute]
        public string Data {
            get { 
                var formatoEsperado = "yyyy-MM-dd";
                return DataNonSerialize.ToString(formatoEsperado, CultureInfo.InvariantCulture); 
            }
            set { DataNonSerialize = DateTime.Parse(value); }
        }
        [XmlAttribute]
        public string Valor { get; set; }

        public TermoInscricao()
        {
            // Set in the parameterless constructor, so a deserialized term whose XML lacks the
            // attribute keeps "S", and one that has it overwrites it.
            CredTributario = "S";
        }
        public TermoInscricao(int numero, DateTime data, string valor)
            : this()
        {
            Numero = numero;
            DataNonSerialize = data;
            Valor = valor;
        }
    }

    /// <summary>
    /// AnonymousType keeps the class from being emitted as a named schema type.
    /// </summary>
    [XmlType(AnonymousType = true)]
	public class Resposta
	{
        /// <summary>
        /// With XmlElement on the array, each item is a repeated Mensagem element directly under
        /// the parent, with no wrapper; if none are present the array stays null.
        /// </summary>
        [XmlElement("Mensagem")]
        public Mensagem[] Mensagens { get; set; }

		public string Desafio { get; set; }

		public string Protocolo { get; set; }

		public string DataHora { get; set; }
	}

    [XmlType(AnonymousType = true)]
    public class Mensagem
    {
        public int Codigo { get; set; }

        public string Descricao { get; set; }
    }

    [XmlType(AnonymousType = true)]
    [XmlRoot("Message", Namespace = "", IsNullable = false)]
    public class SolicitaLogon
    {
        public MessageId MessageId { get; set; }

        public string MessageBody { get; set; }
    }

    public class TipoDiversaWS
    {
        /// <summary>
        /// Codigo is read from and written to the attribute Tipo.
        /// </summary>
        [XmlAttribute("Tipo")]
        public int Codigo { get; set; }
        [XmlAttribute]
        public string Descricao { get; set; }
    }

    /// <summary>
    /// The root element Documentos contains repeated Documento elements, each mapped to a
    /// TipoDocumentoWS.
    /// </summary>
    [XmlRoot("Documentos", Namespace = "", IsNullable = false)]
    public class TipoDocumentoResposta
    {
        [XmlElement("Documento")]
        public TipoDocumentoWS[] Documento { get; set; }
    }

    public class TipoDocumentoWS
    {
        [XmlAttribute("Tipo")]
        public int Codigo { get; set; }
        [XmlAttribute]
        public string Descricao { get; set; }
    }

    /// <summary>
    /// The root element Tipos contains repeated Tipo elements, each becoming a TipoDiversaWS whose
    /// own Tipo attribute fills Codigo.
    /// </summary>
    [XmlRoot("Tipos", Namespace = "", IsNullable = false)]
    public class TiposDiversasResposta
    {
        [XmlElement("Tipo")]
        public TipoDiversaWS[] Tipo { get; set; }
    }
}
