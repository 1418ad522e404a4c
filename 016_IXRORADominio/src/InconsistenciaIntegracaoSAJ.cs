/*
 * InconsistenciaIntegracaoSAJ stores one recorded integration error for a Processo. It holds an
 * error code, a message and a phase name, and optionally the envio code, the document sequence and
 * the XML data that was sent.
 */
using System.Xml;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class InconsistenciaIntegracaoSAJ : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual Processo Processo { get; set; }
        public virtual long? CodigoEnvio { get; set; }
        public virtual int CodigoErro { get; set; }
        public virtual string Mensagem { get; set; }
        public virtual string FaseIntegracao { get; set; }
        public virtual int? NumeroSequenciaDocProcesso { get; set; }
        public virtual XmlDocument XMLDadosEnvio { get; set; }
    }
}
