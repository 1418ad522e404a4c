/*
 * Message is a general SAJ envelope: a Message root with a MessageId header, a body holding one
 * Resposta element, and an optional XML-DSig Signature. It has the same shape as IntimacaoResposta
 * but uses the plain MessageBody. Replies whose content is a Resposta element can therefore be
 * read through it.
 */
using System.Xml;
using System.Xml.Serialization;

namespace IXRORA.Dominio.SAJ.Webservice
{
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute("Message", Namespace = "", IsNullable = false)]
    public partial class Message
    {
        private MessageId messageIdField;
        private MessageBody messageBodyField;

        /// <summary>
        /// Typed as object in the xmldsig namespace, so the signature content is carried without a
        /// fixed structure.
        /// </summary>
        private object signatureField;
        

        /// <remarks/>
        public MessageId MessageId
        {
            get {
                return this.messageIdField;
            }
            set {
                this.messageIdField = value;
            }
        }

        /// <remarks/>
        public MessageBody MessageBody
        {
            get {
                return this.messageBodyField;
            }
            set {
                this.messageBodyField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Namespace="http://www.w3.org/2000/09/xmldsig#")]
        public object Signature
        {
            get {
                return this.signatureField;
            }
            set {
                this.signatureField = value;
            }
        }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class MessageBody
    {

        /// <summary>
        /// The body's only child; the Resposta type defines its content.
        /// </summary>
        private Resposta respostaField;

        /// <remarks/>
        public Resposta Resposta
        {
            get {
                return this.respostaField;
            }
            set {
                this.respostaField = value;
            }
        }
    }
}
