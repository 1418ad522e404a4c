/*
 * Configures persistence for the domain model by overriding LoadStructures on an
 * EntityPersistenceModule base. Inside that single method, each domain entity is passed to Define
 * and, with one exception at the end, given a custom mapping class through the Mapping callback.
 * The mapping type argument follows the pattern of the entity name plus Mapeamento. The statements
 * share no local state and none uses the result of another, so each line stands alone. Adding an
 * entity to the persisted model means adding one more Define call here together with its mapping
 * class.
 */
#region Imports

using Foundation.Metadata.Entities.Persistence;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio.Configuracoes
{
    /// <summary>
    /// Inherits from EntityPersistenceModule and holds no fields; its whole contribution is the
    /// override below, so any other persistence setup for these entities lives outside this class.
    /// </summary>
    public class ModuloPersistencia: EntityPersistenceModule
    {
        #region Methods

        #region Public Methods

        /// <summary>
        /// Overrides the base hook with a flat list of fluent calls and no branching or error
        /// handling, so the definitions run in the order written, and an exception thrown by one
        /// call stops the rest from running.
        /// </summary>
        public override void LoadStructures()
        {

            #region ParametrosSAJ

            // The lambda receives the mapping configurator for ParametrosSAJ and names
            // ParametrosSAJMapeamento as its custom mapping; the entity and its mapping are linked
            // only by these two generic arguments, so renaming either one means editing this line.
            Define<ParametrosSAJ>().Mapping(x => x.UseCustomMapping<ParametrosSAJMapeamento>());

            #endregion

            #region ParametroSistema

            Define<ParametroSistema>().Mapping(x => x.UseCustomMapping<ParametroSistemaMapeamento>());

            #endregion

            #region Processo

            Define<Processo>().Mapping(x => x.UseCustomMapping<ProcessoMapeamento>());

            #endregion

            #region Orgao

            Define<Orgao>().Mapping(x => x.UseCustomMapping<OrgaoMapeamento>());

            #endregion

            #region Area

            Define<Area>().Mapping(x => x.UseCustomMapping<AreaMapeamento>());

            #endregion

            #region TipoAcao

            Define<TipoAcao>().Mapping(x => x.UseCustomMapping<TipoAcaoMapeamento>());

            #endregion

            #region Assunto

            // Assunto and AssuntoSAJ, declared further down, are separate entity types with
            // separate mapping classes; IAssuntoServico reads and saves AssuntoSAJ, not this type.
            Define<Assunto>().Mapping(x => x.UseCustomMapping<AssuntoMapeamento>());

            #endregion

            #region Certidao

            Define<Certidao>().Mapping(x => x.UseCustomMapping<CertidaoMapeamento>());

            #endregion

            #region DebitoCertidao

            // DebitoCertidao is declared next to Certidao and TributoDebito;
            // IDebitoCertidaoServico resolves a DebitoCertidao from a Certidao, and both types
            // that lookup uses are declared in this method.
            Define<DebitoCertidao>().Mapping(x => x.UseCustomMapping<DebitoCertidaoMapeamento>());

            #endregion

            #region TributoDebito

            Define<TributoDebito>().Mapping(x => x.UseCustomMapping<TributoDebitoMapeamento>());

            #endregion

            #region Envio

            Define<Envio>().Mapping(x => x.UseCustomMapping<EnvioMapeamento>());

            #endregion

            #region Andamento

            Define<Andamento>().Mapping(x => x.UseCustomMapping<AndamentoMapeamento>());

            #endregion

            #region DocumentoProcesso

            // DocumentoProcesso is the entity IDocumentoProcessoServico lists by process code and
            // saves through a caller-supplied IRepository.
            Define<DocumentoProcesso>().Mapping(x => x.UseCustomMapping<DocumentoProcessoMapeamento>());

            #endregion

            #region PetIntermediariaSAJ

            Define<PetIntermediariaSAJ>().Mapping(x => x.UseCustomMapping<PetIntermediariaSAJMapeamento>());

            #endregion

            #region InconsistenciaIntegracaoSAJ

            Define<InconsistenciaIntegracaoSAJ>().Mapping(x => x.UseCustomMapping<InconsistenciaIntegracaoSAJMapeamento>());

            #endregion

            #region ProcessosJuntados

            Define<ProcessosJuntados>().Mapping(x => x.UseCustomMapping<ProcessosJuntadosMapeamento>());

            #endregion

            #region Integracao

            // Integracao is the type IIntegracaoServico fetches by process code and saves for
            // initial petitions, intermediate petitions and intimations, each with a
            // StatusIntegracao.
            Define<Integracao>().Mapping(x => x.UseCustomMapping<IntegracaoMapeamento>());

            #endregion

            #region NivelSigilo

            Define<NivelSigilo>().Mapping(x => x.UseCustomMapping<NivelSigiloMapeamento>());

            #endregion

            #region OcorrenciaCertidao

            Define<OcorrenciaCertidao>().Mapping(x => x.UseCustomMapping<OcorrenciaCertidaoMapeamento>());

            #endregion

            #region FundamentoLegalTributo

            Define<FundamentoLegalTributo>().Mapping(x => x.UseCustomMapping<FundamentoLegalTributoMapeamento>());

            #endregion

            #region FundamentoLegalAcrescimo

            Define<FundamentoLegalAcrescimo>().Mapping(x => x.UseCustomMapping<FundamentoLegalAcrescimoMapeamento>());

            #endregion

            #region Tributo

            Define<Tributo>().Mapping(x => x.UseCustomMapping<TributoMapeamento>());

            #endregion

            #region TipoTributo

            Define<TipoTributo>().Mapping(x => x.UseCustomMapping<TipoTributoMapeamento>());

            #endregion

            #region TipoCadastro

            Define<TipoCadastro>().Mapping(x => x.UseCustomMapping<TipoCadastroMapeamento>());

            #endregion

            #region Pessoa

            Define<Pessoa>().Mapping(x => x.UseCustomMapping<PessoaMapeamento>());

            #endregion

            #region PessoaProcesso

            Define<PessoaProcesso>().Mapping(x => x.UseCustomMapping<PessoaProcessoMapeamento>());

            #endregion

            #region PessoaUsuario

            Define<PessoaUsuario>().Mapping(x => x.UseCustomMapping<PessoaUsuarioMapeamento>());

            #endregion

            #region Advogado

            // Advogado is the type IAdvogadoServico returns from its lookup by a Pessoa code.
            Define<Advogado>().Mapping(x => x.UseCustomMapping<AdvogadoMapeamento>());

            #endregion

            #region Endereco

            Define<Endereco>().Mapping(x => x.UseCustomMapping<EnderecoMapeamento>());

            #endregion

            #region Municipio

            Define<Municipio>().Mapping(x => x.UseCustomMapping<MunicipioMapeamento>());

            #endregion

            #region UnidadeFederacao

            Define<UnidadeFederacao>().Mapping(x => x.UseCustomMapping<UnidadeFederacaoMapeamento>());

            #endregion

            #region Logradouro

            Define<Logradouro>().Mapping(x => x.UseCustomMapping<LogradouroMapeamento>());

            #endregion

            #region Agenda

            Define<Agenda>().Mapping(x => x.UseCustomMapping<AgendaMapeamento>());

            #endregion

            #region TipoCompromisso

            Define<TipoCompromisso>().Mapping(x => x.UseCustomMapping<TipoCompromissoMapeamento>());

            #endregion

            #region ParteProcesso

            Define<ParteProcesso>().Mapping(x => x.UseCustomMapping<ParteProcessoMapeamento>());

            #endregion

            #region RepresentanteProcesso

            Define<RepresentanteProcesso>().Mapping(x => x.UseCustomMapping<RepresentanteProcessoMapeamento>());

            #endregion

            #region RepresentanteParteProcesso

            Define<RepresentanteParteProcesso>().Mapping(x => x.UseCustomMapping<RepresentanteParteProcessoMapeamento>());

            #endregion

            #region PosicaoLogradouro

            Define<PosicaoLogradouro>().Mapping(x => x.UseCustomMapping<PosicaoLogradouroMapeamento>());

            #endregion

            #region Bairro

            Define<Bairro>().Mapping(x => x.UseCustomMapping<BairroMapeamento>());

            #endregion

            #region TipoLogradouro

            Define<TipoLogradouro>().Mapping(x => x.UseCustomMapping<TipoLogradouroMapeamento>());

            #endregion

            #region Foro

            // Foro, Competencia and Classe each back a service interface with the same shape:
            // lookup by int code, list all, and Salvar.
            Define<Foro>().Mapping(x => x.UseCustomMapping<ForoMapeamento>());

            #endregion

            #region Competencia

            Define<Competencia>().Mapping(x => x.UseCustomMapping<CompetenciaMapeamento>());

            #endregion

            #region Classe

            Define<Classe>().Mapping(x => x.UseCustomMapping<ClasseMapeamento>());

            #endregion

            #region AssuntoSAJ

            Define<AssuntoSAJ>().Mapping(x => x.UseCustomMapping<AssuntoSAJMapeamento>());

            #endregion

            #region TipoDiversa

            Define<TipoDiversa>().Mapping(x => x.UseCustomMapping<TipoDiversaMapeamento>());

            #endregion

            #region TipoDocumentoSAJ

            Define<TipoDocumentoSAJ>().Mapping(x => x.UseCustomMapping<TipoDocumentoSAJMapeamento>());

            #endregion

            #region TJEManifestante

            Define<TJEManifestante>().Mapping(x => x.UseCustomMapping<TJEManifestanteMapeamento>());

            #endregion

            #region TJENivelSigilo

            Define<TJENivelSigilo>().Mapping(x => x.UseCustomMapping<TJENivelSigiloMapeamento>());

            #endregion

            #region TJEMotivoGRERJAusente

            Define<TJEMotivoGRERJAusente>().Mapping(x => x.UseCustomMapping<TJEMotivoGRERJAusenteMapeamento>());

            #endregion

            // DatabaseMetadata is the only type in this method defined without a Mapping call, so
            // unlike every entity above it names no custom mapping class.
            Define<DatabaseMetadata>();

        }

        #endregion

        #endregion
    }
}
