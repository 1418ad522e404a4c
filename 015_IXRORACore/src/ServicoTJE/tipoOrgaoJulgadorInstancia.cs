using System;
using System.Xml.Serialization;

namespace IXRORA.Core.ServicoTJE
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum tipoOrgaoJulgadorInstancia
    {
        /// <remarks/>
        ORIG,

        /// <remarks/>
        REV,

        /// <remarks/>
        ESP,

        /// <remarks/>
        EXT,

        /// <remarks/>
        ADM,
    }
}
