using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using Foundation.Services;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;

namespace IXRORA.Negocio
{
    public class ProcessoServico : IProcessoServico
    {
        /// <summary>
        /// Returns null when no lawsuit has the code; the court data the petitions read (órgão and
        /// foro, area and competência, action and class, subject, secrecy level) come with it.
        /// </summary>
        public Processo ObterPeloCodigo(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return Completo(uow.CreateRepository().Query<Processo>())
                    .Where(x => x.Codigo == codigoProcesso).ToList().FirstOrDefault();
            }
        }

        public Processo ObterPeloNumeroDistribuicao(string numeroDistribuicao)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return Completo(uow.CreateRepository().Query<Processo>())
                    .Where(x => x.NumeroDistribuicao == numeroDistribuicao).ToList().FirstOrDefault();
            }
        }

        private static IQueryable<Processo> Completo(IQueryable<Processo> query)
        {
            return query.Fetch(x => x.Orgao).ThenFetch(x => x.Foro)
                .Fetch(x => x.Area).ThenFetch(x => x.Competencia)
                .Fetch(x => x.TipoAcao).ThenFetch(x => x.Classe)
                .Fetch(x => x.Assunto).ThenFetch(x => x.AssuntoSAJ)
                .Fetch(x => x.NivelSigilo).ThenFetch(x => x.TJENivelSigilo);
        }

        /// <summary>
        /// Records a court notice on the lawsuit within the caller's repository: the notice phase,
        /// a movement of act Intimacao with the court's dates and text, the signed acknowledgement
        /// as a document, and the notice status of the integration.
        /// </summary>
        public void SalvarIntimacao(Processo processo, IntimacaoResposta intimacao, byte[] ciencia, IRepository repository)
        {
            var conteudo = intimacao.MessageBody.Resposta;
            var parametros = ServiceContext.GetService<IParametrosSAJServico>().Parametros;

            processo.Fase = parametros.CodigoFaseIntimacao;

            var andamento = new Andamento
            {
                CodigoProcesso = processo.Codigo,
                NumeroSequencia = ServiceContext.GetService<IAndamentoServico>().ObterProximaSequenciaPorProcesso(processo.Codigo),
                CodigoFase = parametros.CodigoFaseIntimacao,
                Descricao = conteudo.DescricaoMovimentacao,
                Observacao = conteudo.Complemento,
                DataInicio = conteudo.DataMovimentacao,
                DataPublicacao = conteudo.DataDisponibilizacao,
                QuantidadePrazoFase = conteudo.DiasPrazo,
                TipoAto = TipoAto.Intimacao,
                DataUltimoMovimento = DateTime.Now
            };

            var documento = new DocumentoProcesso
            {
                CodigoProcesso = processo.Codigo,
                NumeroSequencia = ServiceContext.GetService<IDocumentoProcessoServico>().ObterProximaSequenciaPeloProcesso(processo.Codigo),
                Descricao = "Ciência da intimação",
                Arquivo = ciencia,
                DataGravacao = DateTime.Now,
                TipoDocumento = TipoDocumento.Intimacao
            };

            repository.Update(processo);
            repository.Save(andamento);
            repository.Save(documento);
            ServiceContext.GetService<IIntegracaoServico>().SalvarIntegracaoIntimacao(processo, StatusIntegracao.Sucesso, repository);
        }

        /// <summary>
        /// Saves a filed lawsuit within the caller's repository: the lawsuit, its filing movement,
        /// the documents (with the bytes the court returned signed), the certificate occurrences and
        /// the initial-petition status of the integration.
        /// </summary>
        public void SalvarProcessoAjuizado(Processo processo, Andamento andamento, IEnumerable<DocumentoProcesso> documentos,
            IEnumerable<OcorrenciaCertidao> ocorrencias, IRepository repository)
        {
            repository.Update(processo);
            repository.Save(andamento);
            foreach (var documento in documentos)
            {
                repository.Update(documento);
            }
            foreach (var ocorrencia in ocorrencias)
            {
                repository.Save(ocorrencia);
            }
            ServiceContext.GetService<IIntegracaoServico>().SalvarIntegracaoPetInicial(processo, StatusIntegracao.Sucesso, repository);
        }
    }
}
