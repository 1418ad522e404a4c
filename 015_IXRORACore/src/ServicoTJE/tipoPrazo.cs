using System;

namespace IXRORA.Core.ServicoTJE {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.cnj.jus.br/intercomunicacao-2.2.2")]
    public enum tipoPrazo {
        
        /// <remarks/>
        HOR,
        
        /// <remarks/>
        DIA,
        
        /// <remarks/>
        MES,
        
        /// <remarks/>
        ANO,
        
        /// <remarks/>
        DATA_CERTA,
        
        /// <remarks/>
        SEMPRAZO,
    }
}
