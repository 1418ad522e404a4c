/*
 * Maps domain entities to database tables through the CustomMap base, which exposes the Fluent
 * NHibernate style calls used here. Each class is a map whose constructor names the table,
 * declares the identifier, either a single assigned or identity column or a CompositeId over
 * several columns, then binds properties to columns and many-to-one References to foreign key
 * columns. The maps share no state; NHibernate builds its configuration from the calls each
 * constructor makes. Several maps write a column through a key or scalar property and also read it
 * inside a reference.
 */
using System;
using Foundation.Persistence.Metadata.Validation.Sets;
using Foundation.Persistence.Metadata.Validation.Specification;
using Foundation.Persistence.Metadata.Validation.Specification.RuleDefinitions;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Person map. The key is supplied by the application, and most columns are plain scalar
    /// properties.
    /// </summary>
    public class PessoaMapeamento : CustomMap<Pessoa>
    {
        /// <summary>
        /// The TJEManifestantes collection is joined on cdPessoa in the child table. Inverse is not
        /// set, so this side owns the link, and NHibernate writes cdPessoa on the child rows with
        /// separate updates after inserting them.
        /// </summary>
        public PessoaMapeamento()
        {
            Table("Pessoa");

            // Assigned means NHibernate never generates cdPessoa, so Codigo must already be filled
            // in when a new person is saved.
            Id(x => x.Codigo).Column("cdPessoa").GeneratedBy.Assigned();

            Map(x => x.Nome).Column("nmPessoa");
            Map(x => x.NomeAbreviado).Column("naPessoa");
            Map(x => x.NaturezaJuridica).Column("inNaturezaJuridica");
            Map(x => x.CpfCnpj).Column("nrCnpjCpf");
            Map(x => x.NumeroIdentidade).Column("nrIdentidade");
            Map(x => x.OrgaoIdentidade).Column("nmOrgaoIdentidade");
            Map(x => x.EstadoIdentidade).Column("sgEstadoIdentidade");
            Map(x => x.CarteiraProfissional).Column("nrCarteiraProf");
            Map(x => x.SerieCarteiraProfissional).Column("nrSerieCarteiraProf");
            Map(x => x.ExpedicaoCarteiraProfissional).Column("dtExpedicaoCarteiraProf");
            Map(x => x.NumeroPis).Column("nrPis");
            Map(x => x.DataCadastroPisPasep).Column("dtCadastroPisPasep");
            Map(x => x.NumeroTituloEleitoral).Column("nrTituloEleitoral");
            Map(x => x.NumeroZonaEleitoral).Column("nrZonaEleitoral");
            Map(x => x.NumeroSecaoEleitoral).Column("nrSecaoEleitoral");
            Map(x => x.EstadoCivil).Column("cdEstadoCivil");
            Map(x => x.Nacionalidade).Column("cdNacionalidade");
            Map(x => x.SiglaEstadoNatal).Column("sgEstadoNaturalidade");
            Map(x => x.Sexo).Column("inSexo");
            Map(x => x.DataNascimento).Column("dtNascimento");
            Map(x => x.NomeMae).Column("nmMae");
            Map(x => x.NomePai).Column("nmPai");
            Map(x => x.UltimaAtualizacao).Column("dtUltimaAtualizacao");
            Map(x => x.InscricaoEstadual).Column("nrInscricaoEstadual");
            Map(x => x.Juiz).Column("inJuiz");
            Map(x => x.NumeroContribuinteGlobal).Column("nrContribuinteGlobal");
            Map(x => x.DeficienteFisico).Column("inDeficienteFisico");

            //Relacionamentos 1-n
            HasMany(x => x.TJEManifestantes).KeyColumn("cdPessoa");
        }
    }

    /// <summary>
    /// Links a person to a user. cdPessoa is the whole key, so a person has at most one row here.
    /// </summary>
    public class PessoaUsuarioMapeamento : CustomMap<PessoaUsuario>
    {
        public PessoaUsuarioMapeamento()
        {
            Table("PessoaUsuario");

            Id(x => x.CodigoPessoa).Column("cdPessoa").GeneratedBy.Assigned();
            // When the schema is generated from these maps, this column is created NOT NULL. For a
            // nullable property, NHibernate also refuses to flush a null value.
            Map(x => x.CodigoUsuario).Column("cdUsuario").Not.Nullable();
        }
    }

    public class PosicaoLogradouroMapeamento : CustomMap<PosicaoLogradouro>
    {
        public PosicaoLogradouroMapeamento()
        {
            Table("PosicaoLogradouro");
            // A street position is identified by municipality, street and segment together.
            // NHibernate compares such entities through Equals and GetHashCode, which have to
            // cover these three properties.
            CompositeId()
                .KeyProperty(x => x.CodigoMunicipio, "cdMunicipio")
                .KeyProperty(x => x.CodigoLogradouro, "cdLogradouro")
                .KeyProperty(x => x.NumeroSegmento, "nrSegmento");

            Map(x => x.CEP).Column("cdCep");
            Map(x => x.DescricaoSegmento).Column("dsSegmento");
            // cdBairro is written through this scalar property, and the Bairro reference below
            // reads the same column.
            Map(x => x.CodigoBairro).Column("cdBairro");

            // Bairro joins on cdBairro and cdMunicipio, which are already mapped by CodigoBairro
            // and by the composite key. NHibernate does not allow one column to be written by two
            // mappings. In this file, every reference whose columns overlap another mapping
            // carries SomenteLeitura. The two columns must be listed in the order of the Bairro
            // key.
            References(x => x.Bairro).Columns("cdBairro", "cdMunicipio").SomenteLeitura();
            // Same pattern: cdLogradouro and cdMunicipio both come from the composite key, so this
            // reference adds navigation to the street.
            References(x => x.Logradouro).Columns("cdLogradouro", "cdMunicipio").SomenteLeitura();
            // cdTpLogradouro has no scalar property here, so this reference is the only mapping of
            // that column.
            References(x => x.TipoLogradouro).Column("cdTpLogradouro");
        }
    }

    public class TipoCompromissoMapeamento:CustomMap<TipoCompromisso>
    {
        public TipoCompromissoMapeamento()
        {
            Table("TipoCompromisso");
            Id(x => x.Codigo).Column("cdTipoCompromisso").GeneratedBy.Assigned();
            Map(x => x.CodigoCompromisso).Column("cdCompromisso");
            Map(x => x.Descricao).Column("dsCompromisso").Not.Nullable();
        }
    }

    public class TipoLogradouroMapeamento:CustomMap<TipoLogradouro>
    {
        public TipoLogradouroMapeamento()
        {
            Table("TipoLogradouro");
            Id(x => x.Codigo).Column("cdTpLogradouro").GeneratedBy.Assigned();
            Map(x => x.Nome).Column("nmTpLogradouro").Not.Nullable();
            Map(x => x.NomeAbreviado).Column("naTpLogradouro").Not.Nullable();
            Map(x => x.CodigoTipoLogradouroTJ).Column("cdTpLogradouroTJ");
        }
    }

    public class UnidadeFederacaoMapeamento:CustomMap<UnidadeFederacao>
    {
        public UnidadeFederacaoMapeamento()
        {
            Table("UnidadeFederacao");
            // The key is the Sigla string, and with Assigned the caller provides it.
            Id(x => x.Sigla).Column("sgUf").GeneratedBy.Assigned();
            Map(x => x.Nome).Column("nmUf").Not.Nullable();
        }
    }


    public class AndamentoMapeamento : CustomMap<Andamento>
    {
        public AndamentoMapeamento()
        {
            Table("Andamento");

            // A progress entry is identified by its process plus a sequence number. Nothing here
            // generates nrSequencia, so the caller must choose the value before saving.
            CompositeId()
                .KeyProperty(x => x.CodigoProcesso, "cdProcesso")
                .KeyProperty(x => x.NumeroSequencia, "nrSequencia");


            Map(x => x.CodigoFase).Column("cdFase");
            Map(x => x.DataTermino).Column("dtTerminoFase");
            Map(x => x.DataInicio).Column("dtInicioFase");
            Map(x => x.NumeroDestinoRemessa).Column("nmDestinoRemessa");
            Map(x => x.QuantidadePrazoFase).Column("qtPrazofase");
            Map(x => x.Descricao).Column("dsTextoFase");
            Map(x => x.NumeroMaco).Column("nrMaco");
            Map(x => x.TipoArquivamento).Column("inTipoArquivamento");
            Map(x => x.Observacao).Column("dsObservacaofase");
            Map(x => x.SetorServentia).Column("nmSetorServentia");
            Map(x => x.DataPublicacao).Column("dtPublicacao");
            Map(x => x.NumeroFolhaDiarioOficial).Column("nrFolhasDO");
            Map(x => x.DataAtoJuiz).Column("dtAtoJuiz");
            Map(x => x.TipoAto).Column("inTipoAto").CustomType<TipoAto>();
            // DataUltimoMovimento is the only column declared not null in this map.
            Map(x => x.DataUltimoMovimento).Column("dtUltimoMovimento").Not.Nullable();

        }
    }

    public class AreaMapeamento : CustomMap<Area>
    {
        public AreaMapeamento()
        {
            Table("Area");
            Id(x => x.Codigo).Column("cdArea").GeneratedBy.Assigned();

            Map(x => x.Descricao).Column("dsArea");

            // Competencia is loaded by using the value in cdCompetenciaSAJ as its id.
            References(x => x.Competencia).Column("cdCompetenciaSAJ");
        }
    }

    public class AssuntoMapeamento : CustomMap<Assunto>
    {
        public AssuntoMapeamento()
        {
            Table("Assunto");

            Id(x => x.Codigo).Column("cdAssunto").GeneratedBy.Assigned();

            Map(x => x.Descricao).Column("dsAssunto");

            // Area, TipoAcao and AssuntoSAJ are three independent many-to-one links, each on its
            // own column, and none of these columns is mapped elsewhere in this class.
            References(x => x.Area).Column("cdArea");
            References(x => x.TipoAcao).Column("cdTipoAcao");
            References(x => x.AssuntoSAJ).Column("cdAssuntoSAJ");
        }
    }

    public class CertidaoMapeamento : CustomMap<Certidao>
    {
        public CertidaoMapeamento()
        {
            Table("Certidao");

            // Year and number together identify a certificate. DebitoCertidao points back to it
            // with the same two columns.
            CompositeId()
                .KeyProperty(x => x.Ano, "dtAnoCertidao")
                .KeyProperty(x => x.NumeroCertidao, "nrCertidao");


            Map(x => x.DataEmissao).Column("dtEmissao");
            Map(x => x.OrigemDados).Column("inOrigemDados");
            Map(x => x.NomeArquivoImportacao).Column("nmArqImportacao");

            // The person and process links use plain foreign keys that no other mapping in this
            // class writes.
            References(x => x.Pessoa).Column("cdPessoa");
            References(x => x.Processo).Column("cdProcesso");

        }
    }

    public class DebitoCertidaoMapeamento : CustomMap<DebitoCertidao>
    {
        public DebitoCertidaoMapeamento()
        {
            Table("DebitoCertidao");

            // The key is year, installment and sub-debt. The certificate columns are not part of
            // it, so they can change without changing the row's identity.
            CompositeId()
               .KeyProperty(x => x.Ano, "dtAnoDebito")
               .KeyProperty(x => x.NumeroParcela, "nrParcela")
               .KeyProperty(x => x.CodigoSubDivida, "cdSubDivida");

            Map(x => x.DataInscricao).Column("dtInscricao");
            Map(x => x.NumeroLivro).Column("nrLivro");
            Map(x => x.NumeroFolha).Column("nrFolha");
            Map(x => x.NumeroInscricao).Column("nrInscricao");
            Map(x => x.DataAjuizamento).Column("dtAjuizamento");
            Map(x => x.QuantidadeParcelas).Column("qtParcelas");
            Map(x => x.DataVencimento).Column("dtVencimento");
            Map(x => x.DataLancamento).Column("dtLancamento");

            // The two columns follow the order of Certidao's composite key, year first, as
            // declared in CertidaoMapeamento.
            References(x => x.Certidao).Columns("dtAnoCertidao", "nrCertidao");

        }
    }

    public class DocumentoProcessoMapeamento : CustomMap<DocumentoProcesso>
    {
        public DocumentoProcessoMapeamento()
        {
            Table("DocumentoProcesso");

            // Same key shape as Andamento: a process code plus a sequence number that the caller
            // assigns.
            CompositeId()
                .KeyProperty(x => x.CodigoProcesso, "cdProcesso")
                .KeyProperty(x => x.NumeroSequencia, "nrSequencia");
            
            Map(x => x.TipoArquivo).Column("cdArquivo");

            // CustomSqlType only affects schema generation, giving varbinary(max). The length of
            // Int32.MaxValue makes NHibernate treat the value as a large binary instead of sizing
            // it to its default binary length, which would cut off larger documents.
            Map(x => x.Arquivo).Column("sbDocumento").CustomSqlType("varbinary(max)").Length(Int32.MaxValue).Not.Nullable();
            Map(x => x.Descricao).Column("dsDocumento").Not.Nullable();
            Map(x => x.NumeroPaginaInicial).Column("nrPaginaInicial");
            Map(x => x.NumeroPaginaFinal).Column("nrPaginaFinal");
            Map(x => x.DataGravacao).Column("dtGravaDoc").Not.Nullable();
            Map(x => x.TipoDocumento).Column("cdTipoDocumento").CustomType<TipoDocumento>();
            References(x => x.TipoDocumentoSAJ).Column("cdTipoDocumentoSAJ");
            References(x => x.PetIntermediaria).Column("cdPetIntermediariaSAJ");
            // idNivelSigilo points at the identity-keyed table mapped by NivelSigiloMapeamento.
            References(x => x.NivelSigilo).Column("idNivelSigilo");

        }
    }

    public class EnvioMapeamento : CustomMap<Envio>
    {
        public EnvioMapeamento()
        {
            Table("Envio");

            // Processo stores this code in a plain CodigoEnvio property, not a reference, so
            // NHibernate gives no navigation between the two.
            Id(x => x.CodigoEnvio).Column("cdEnvio").GeneratedBy.Assigned();

            // Every column after the key is declared not null, so both process codes, all four
            // counts and the flag must be set before saving.
            Map(x => x.CodigoProcessoInicial).Column("cdInicialProcesso").Not.Nullable();
            Map(x => x.CodigoProcessoFinal).Column("cdFinalProcesso").Not.Nullable();
            Map(x => x.DataEnvio).Column("dtEnvio").Not.Nullable();
            Map(x => x.QuantidadeDividaAvulsa).Column("qtDividaAvulsa").Not.Nullable();
            Map(x => x.QuantidadeCertidoes).Column("qtCertidoes").Not.Nullable();
            Map(x => x.QuantidadeProcessos).Column("qtProcessos").Not.Nullable();
            Map(x => x.QuantidadeExecutados).Column("qtExecutados").Not.Nullable();
            Map(x => x.DocumentosEmitidos).Column("inDocumentosEmitidos").Not.Nullable();
        }
    }

    public class NivelSigiloMapeamento:CustomMap<NivelSigilo>
    {
        public NivelSigiloMapeamento()
        {
            Table("NivelSigilo");

            // Identity lets the database generate idNivelSigilo on insert. NHibernate therefore
            // runs the INSERT as soon as the object is saved so it can read the new id back,
            // unlike the assigned keys elsewhere in this file.
            Id(x => x.ID).Column("idNivelSigilo").GeneratedBy.Identity();

            Map(x => x.Descricao).Column("dsNivelSigilo").Not.Nullable();

            References(x => x.TJENivelSigilo).Column("cdNivelSigiloTJE");
        }
    }

    public class OrgaoMapeamento : CustomMap<Orgao>
    {
        public OrgaoMapeamento()
        {
            Table("Orgao");

            Id(x => x.Codigo).Column("cdOrgao").GeneratedBy.Assigned();

            Map(x => x.Descricao).Column("dsOrgao");
            Map(x => x.NumeroInstancia).Column("nrInstancia");
            Map(x => x.Email).Column("dsEmail");
            Map(x => x.HomePage).Column("dsHomePage");
            
            References(x => x.Foro).Column("cdForoSAJ");
        }
    }

    public class ParteProcessoMapeamento : CustomMap<ParteProcesso>
    {
        public ParteProcessoMapeamento()
        {
            Table("ParteProcesso");
            
            // ID is assigned, so the caller sets idParteProcesso. The process and person come only
            // through the reference below.
            Id(x => x.ID).Column("idParteProcesso").GeneratedBy.Assigned();

            Map(x => x.AssistenciaJudiciaria).Column("inAssJud").Not.Nullable();
            Map(x => x.IntimacaoPendente).Column("inIntPen").Not.Nullable();
            Map(x => x.RelacionamentoParte).Column("inRelPar").Not.Nullable();

            // The pair points at a PessoaProcesso row, whose composite key lists process first and
            // person second. This column order has to match that key.
            References(x => x.PessoaProcesso).Columns("cdProcesso", "cdPessoa");

        }
    }

    public class PessoaProcessoMapeamento : CustomMap<PessoaProcesso>
    {
        public PessoaProcessoMapeamento()
        {
            
            Table("PessoaProcesso");

            // The process and person pair forms the key, so a person is linked to a given process
            // at most once.
            CompositeId()
                .KeyProperty(x => x.CodigoProcesso, "cdProcesso")
                .KeyProperty(x => x.CodigoPessoa, "cdPessoa");
            
            // This overload takes the column name as its second argument, with the same effect as
            // calling Column.
            Map(x => x.TipoPessoa, "inTipoPessoa");
            Map(x => x.Principal, "inPrincipalPessoa").Not.Nullable();
            Map(x => x.Cliente, "inCliente");


            // cdPessoa is already written by the composite key, so this reference carries
            // SomenteLeitura.
            References(x => x.Pessoa).Column("cdPessoa").SomenteLeitura();

        }

    }

    public class ProcessoMapeamento : CustomMap<Processo>
    {
        public ProcessoMapeamento()
        {
            Table("Processo");

            Id(x => x.Codigo).Column("cdProcesso").GeneratedBy.Assigned();
            
            // The envio link is kept as a plain code, as are cdFase, cdJulgamento and cdVara
            // below.
            Map(x => x.CodigoEnvio).Column("cdEnvio");
            Map(x => x.NaturezaProcessso).Column("inNatureza");
            Map(x => x.DataDistribuicao).Column("dtDistribuicao");
            Map(x => x.NumeroFolhas).Column("nrFolhas");
            Map(x => x.SituacaoProcesso).Column("inSituacaoProcesso");
            Map(x => x.SucumbenciaCalculado).Column("vlSucumbenciaCalculado");
            Map(x => x.NumeroVolumes).Column("nrVolumes");
            Map(x => x.Pasta).Column("nrPasta");
            Map(x => x.SucumbenciaRecebido).Column("vlSucumbenciaRecebido");
            Map(x => x.TipoProcedimento).Column("inTipoProcedimento");
            Map(x => x.ValorCausa).Column("vlCausa");
            Map(x => x.Fase).Column("cdFase");
            Map(x => x.RejeitadoTJ).Column("inRejeitadoTJ");
            Map(x => x.Observacao).Column("dsObservacao");
            Map(x => x.NumeroRetornoTJ).Column("nrRetornoTJ");
            Map(x => x.DataInclusao).Column("dtInclusao");
            Map(x => x.NumeroDistribuicao).Column("nrDistribuicao");
            Map(x => x.RejeitadoGeracao).Column("inRejeitadoGeracao");
            Map(x => x.CodigoJulgamento).Column("cdJulgamento");
            Map(x => x.CodigoProcessoSP).Column("cdProcessoSP");
            Map(x => x.AnoExercicio).Column("dtAnoExercicio");
            Map(x => x.Prioridade).Column("inPrioridade");
            Map(x => x.CodigoVara).Column("cdVara");

            // Each of these six references owns its column. None of the columns is mapped again by
            // a scalar property in this class.
            References(x => x.Orgao).Column("cdOrgao");
            References(x => x.Area).Column("cdArea");
            References(x => x.TipoAcao).Column("cdTipoAcao");
            References(x => x.Assunto).Column("cdAssunto");
            References(x => x.Origem).Column("cdProcessoOrigem");
            References(x => x.NivelSigilo).Column("idNivelSigilo");

        }
    }

    public class ProcessosJuntadosMapeamento : CustomMap<ProcessosJuntados>
    {
        public ProcessosJuntadosMapeamento()
        {
            Table("ProcessosJuntados");

            // Each row joins a main process to a joined process. The ordered pair is the key, so A
            // joined to B and B joined to A are different rows.
            CompositeId()
                .KeyProperty(x => x.CodigoProcessoPrincipal, "cdProcessoPrincipal")
                .KeyProperty(x => x.CodigoProcessoJuntado, "cdProcessoJuntado");

            // Both references reuse the key columns and carry SomenteLeitura. The stored link
            // comes from the two code properties in the composite key.
            References(x => x.ProcessoPrincipal).Column("cdProcessoPrincipal").SomenteLeitura();
            References(x => x.ProcessoJuntado).Column("cdProcessoJuntado").SomenteLeitura();

            Map(x => x.TipoJuntada).Column("IdTipoJuntada");
            Map(x => x.DataJuntada).Column("DtJuntada");
        }
    }
}
