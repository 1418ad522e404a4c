/*
 * Maps InconsistenciaIntegracaoSAJ onto its table, storing two codes, a message, a phase, a
 * document sequence number, the sent XML and a Processo link.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class InconsistenciaIntegracaoSAJMapeamento : CustomMap<InconsistenciaIntegracaoSAJ>
    {
        public InconsistenciaIntegracaoSAJMapeamento()
        {
            Table("InconsistenciaIntegracaoSAJ");
            // Identity key: the database fills cdInconsistencia on insert, so Codigo is set only
            // once the row is saved.
            Id(x => x.Codigo, "cdInconsistencia").GeneratedBy.Identity();

            Map(x => x.CodigoEnvio, "cdEnvio");
            Map(x => x.CodigoErro, "cdErro");
            Map(x => x.Mensagem, "dsMensagem");
            Map(x => x.FaseIntegracao, "dsFaseIntegracao");
            Map(x => x.NumeroSequenciaDocProcesso, "nrSequenciaDocumentoProcesso");
            Map(x => x.XMLDadosEnvio, "XML_DADOS_ENVIO");

            References(x => x.Processo, "cdProcesso");
        }
    }
}
