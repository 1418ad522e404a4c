using System;
using System.Xml.Serialization;

namespace IXRORA.Core.ServicoTJE
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadeVinculacaoProcesso
    {
        /// <remarks/>
        CX,

        /// <remarks/>
        CT,

        /// <remarks/>
        DP,

        /// <remarks/>
        AR,

        /// <remarks/>
        CD,

        /// <remarks/>
        OR,

        /// <remarks/>
        RR,

        /// <remarks/>
        RG,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum modalidadeRelacionamentoProcessual
    {
        /// <remarks/>
        CP,

        /// <remarks/>
        RP,

        /// <remarks/>
        TF,

        /// <remarks/>
        AT,

        /// <remarks/>
        AS,
    }
}
