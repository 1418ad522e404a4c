/*
 * MessageId is the header used by every envelope here. It holds a service identifier, version,
 * description, numeric code, from and to addresses, and a date, each as a child element named
 * after its property. Text placed directly inside the MessageId element is gathered into Text. The
 * fields only back the properties, and nothing is checked on set.
 */
using System.Xml;
using System.Xml.Serialization;

namespace IXRORA.Dominio.SAJ.Webservice
{
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    public partial class MessageId
    {

        private string serviceIdField;

        private string versionField;

        private string msgDescField;

        /// <summary>
        /// Code is a long: a missing Code element leaves 0, while non-numeric text fails
        /// deserialization.
        /// </summary>
        private long codeField;

        private string fromAddressField;

        private string toAddressField;

        /// <summary>
        /// Date is written as an xs:date, so only the date part survives a round trip.
        /// </summary>
        private System.DateTime dateField;

        /// <summary>
        /// XmlText on a string array collects each text node directly inside MessageId, in document
        /// order; with none, it stays null.
        /// </summary>
        private string[] textField;

        /// <remarks/>
        public string ServiceId {
            get {
                return this.serviceIdField;
            }
            set {
                this.serviceIdField = value;
            }
        }

        /// <remarks/>
        public string Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }

        /// <remarks/>
        public string MsgDesc {
            get {
                return this.msgDescField;
            }
            set {
                this.msgDescField = value;
            }
        }

        /// <remarks/>
        public long Code {
            get {
                return this.codeField;
            }
            set {
                this.codeField = value;
            }
        }

        /// <remarks/>
        public string FromAddress {
            get {
                return this.fromAddressField;
            }
            set {
                this.fromAddressField = value;
            }
        }

        /// <remarks/>
        public string ToAddress {
            get {
                return this.toAddressField;
            }
            set {
                this.toAddressField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Date {
            get {
                return this.dateField;
            }
            set {
                this.dateField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlTextAttribute()]
        public string[] Text {
            get {
                return this.textField;
            }
            set {
                this.textField = value;
            }
        }
    }
}
