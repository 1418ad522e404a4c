/*
 * Registers the business services with the service container by binding each interface to its
 * implementing class. ServiceContext.GetService then resolves these at run time, as AgendaServico
 * does for the user, parameter and commitment-type services.
 */
using Foundation.Persistence.Metadata;
using Foundation.Services;
using Foundation.Persistence;

namespace IXRORA.Negocio
{
    public class ModuloComponentes : BusinessModule
    {
        public override void LoadBusinessComponents()
        {
            // This is the persistence metadata service, which reports a fixed system version.
            Bind<IDatabaseMetadataService>().ToClass<DatabaseMetadataService>();

            // AgendaServico reads ProcuradorPadrao and CodigoCompromisso from the parameters of
            // IParametrosSAJServico.
            Bind<IParametrosSAJServico>().ToClass<ParametrosSAJServico>();
            Bind<IParametroSistemaServico>().ToClass<ParametroSistemaServico>();
            Bind<IProcessoServico>().ToClass<ProcessoServico>();
            Bind<IForoServico>().ToClass<ForoServico>();
            Bind<ICompetenciaServico>().ToClass<CompetenciaServico>();
            Bind<IClasseServico>().ToClass<ClasseServico>();
            Bind<IAssuntoServico>().ToClass<AssuntoServico>();
            Bind<IEnvioServico>().ToClass<EnvioServico>();
            Bind<ICompetenciaServico>().ToClass<CompetenciaServico>();
            Bind<ICertidaoServico>().ToClass<CertidaoServico>();
            Bind<ITributoDebitoServico>().ToClass<TributoDebitoServico>();
            Bind<IAndamentoServico>().ToClass<AndamentoServico>();
            Bind<IProcessosJuntadosServico>().ToClass<ProcessosJuntadosServico>();
            Bind<ITipoDiversaServico>().ToClass<TipoDiversaServico>();
            Bind<ITipoDocumentoServico>().ToClass<TipoDocumentoServico>();
            Bind<IOrgaoServico>().ToClass<OrgaoServico>();
            Bind<IRepresentanteProcessoServico>().ToClass<RepresentanteProcessoServico>();
            Bind<IOcorrenciaCertidaoServico>().ToClass<OcorrenciaCertidaoServico>();
            Bind<IDebitoCertidaoServico>().ToClass<DebitoCertidaoServico>();
            Bind<IFundamentoLegalTributoServico>().ToClass<FundamentoLegalTributoServico>();
            Bind<IFundamentoLegalAcrescimoServico>().ToClass<FundamentoLegalAcrescimoServico>();
            Bind<IIntegracaoServico>().ToClass<IntegracaoServico>();
            Bind<IPessoaProcessoServico>().ToClass<PessoaProcessoServico>();
            // These three are the services resolved together when an intimation response creates
            // an agenda entry.
            Bind<IPessoaUsuarioServico>().ToClass<PessoaUsuarioServico>();
            Bind<IAgendaServico>().ToClass<AgendaServico>();
            Bind<ITipoCompromissoServico>().ToClass<TipoCompromissoServico>();
            Bind<IAdvogadoServico>().ToClass<AdvogadoServico>();
            Bind<IEnderecoServico>().ToClass<EnderecoServico>();
            Bind<IParteProcessoServico>().ToClass<ParteProcessoServico>();
            // The document service's Salvar expects a repository supplied by the caller.
            Bind<IDocumentoProcessoServico>().ToClass<DocumentoProcessoServico>();
        }
    }
}
