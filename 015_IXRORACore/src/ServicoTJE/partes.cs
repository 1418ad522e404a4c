using System;
using System.Xml.Serialization;

namespace IXRORA.Core.ServicoTJE
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum tipoQualificacaoPessoa
    {
        /// <remarks/>
        fisica,

        /// <remarks/>
        juridica,

        /// <remarks/>
        autoridade,

        /// <remarks/>
        orgaorepresentacao,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadePoloProcessual
    {
        /// <remarks/>
        AT,

        /// <remarks/>
        PA,

        /// <remarks/>
        TC,

        /// <remarks/>
        FL,

        /// <remarks/>
        TJ,

        /// <remarks/>
        AD,

        /// <remarks/>
        VI,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadeRepresentanteProcessual
    {
        /// <remarks/>
        A,

        /// <remarks/>
        E,

        /// <remarks/>
        M,

        /// <remarks/>
        D,

        /// <remarks/>
        P,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadeGeneroPessoa
    {
        /// <remarks/>
        M,

        /// <remarks/>
        F,

        /// <remarks/>
        D,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadesRelacionamentoPessoal
    {
        /// <remarks/>
        P,

        /// <remarks/>
        AP,

        /// <remarks/>
        SP,

        /// <remarks/>
        T,

        /// <remarks/>
        C,
    }
}
