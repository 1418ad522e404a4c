/*
 * Maps the ParametroSAJ table into ParametrosSAJ, which holds SAJ integration settings. These
 * include the service URL, phase and document-type codes, sequence numbers and selection flags.
 * For each of three certificates (authentication, petition and CDA) it stores a location, a store
 * name and a friendly name. The identifier is the inIntegracaoSAJ flag itself, assigned by the
 * application, so the table holds at most one row per flag value.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class ParametrosSAJMapeamento : CustomMap<ParametrosSAJ>
    {
        public ParametrosSAJMapeamento()
        {
            Table("ParametroSAJ");
            Id(x => x.UtilizarIntegracaoSAJ, "inIntegracaoSAJ").GeneratedBy.Assigned();
            Map(x => x.UrlSAJ, "dsUrlSAJ");
            Map(x => x.CodigoFasePeticaoInicial, "cdFasePeticaoInicial");
            Map(x => x.LocalArmazenamentoCertAutenticacao, "dsLocalArmazenamentoCertAutenticacao");
            Map(x => x.NomeArmazenamentoCertAutenticacao, "dsNomeArmazenamentoCertAutenticacao");
            Map(x => x.NomeAmigavelCertAutenticacao, "dsNomeAmigavelCertAutenticacao");
            Map(x => x.LocalArmazenamentoCertPeticao, "dsLocalArmazenamentoCertPeticao");
            Map(x => x.NomeArmazenamentoCertPeticao, "dsNomeArmazenamentoCertPeticao");
            Map(x => x.NomeAmigavelCertPeticao, "dsNomeAmigavelCertPeticao");
            Map(x => x.LocalArmazenamentoCertCDA, "dsLocalArmazenamentoCertCDA");
            Map(x => x.NomeArmazenamentoCertCDA, "dsNomeArmazenamentoCertCDA");
            Map(x => x.NomeAmigavelCertCDA, "dsNomeAmigavelCertCDA");
            Map(x => x.IntegracaoAutomatica, "inIntegracaoAutomatica");
            Map(x => x.TipoDocPeticaoInicial, "cdTipoDocPeticaoInicial");
            Map(x => x.SequenciaPeticaoInicial, "nrSequenciaPeticaoInicial");
            Map(x => x.TipoDocDividaAtiva, "cdTipoDocDividaAtiva");
            Map(x => x.SequenciaDividaAtiva, "nrSequenciaDividaAtiva");
            Map(x => x.CodigoFasePeticaoIntermediaria, "cdFasePeticaoIntermediaria");
            Map(x => x.CodigoFaseIntimacao, "cdFaseIntimacao");
            Map(x => x.SelecionarCertificadoPeticao, "inSelecionarCertificadoPeticao");
            Map(x => x.SelecionarCertificadoCDA, "inSelecionarCertificadoCDA");
            Map(x => x.ProcuradorPadrao, "cdProcuradorPadrao");
            Map(x => x.CodigoCompromisso, "cdCompromisso");
            // This column holds the ID of a TJEMotivoGRERJAusente row, whose identity column is
            // idMotivo.
            References(x => x.TJEMotivoGRERJAusente, "idMotivoGRERJAusente");
            
        }
    }
}
