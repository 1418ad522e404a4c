/*
 * Queries a lawsuit's documents by folder, by lawsuit, by document type or by intermediate
 * petition. It also computes the next sequence number and saves documents by inserting or updating
 * on the pair of lawsuit code and sequence. Most queries pass through Completo so that the SAJ
 * document type and the secrecy level are already loaded once the unit of work closes. Salvar
 * works in the repository the caller passes in and commits nothing, so the caller owns the
 * transaction.
 */
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using Foundation.Services;
using IXRORA.Dominio;
using System.Collections.Generic;
using System.Linq;

namespace IXRORA.Negocio
{
    public class DocumentoProcessoServico : IDocumentoProcessoServico
    {
        public IEnumerable<DocumentoProcesso> ObterPelaPasta(int codigoProcesso, string pasta)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // This query does not go through Completo, so the SAJ type and the secrecy level
                // are not fetched with these results.
                return uow.CreateRepository().Query<DocumentoProcesso>()
                    .Where(x => x.Processo.Codigo == codigoProcesso && x.Pasta == pasta)
                    .ToArray();
            }
        }

        public IEnumerable<DocumentoProcesso> ObterPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // Completo is applied before the filter, and ToList materializes the results
                // inside the unit of work.
                return Completo(uow.CreateRepository().Query<DocumentoProcesso>())
                    .Where(x => x.CodigoProcesso == codigoProcesso).ToList();
            }
        }

        /// <summary>
        /// The lawsuit's initial petition (cdTipoDocumento 1) and debt certificates (2).
        /// </summary>
        public IEnumerable<DocumentoProcesso> ObterPetInicialCDAPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return Completo(uow.CreateRepository().Query<DocumentoProcesso>())
                    .Where(x => x.CodigoProcesso == codigoProcesso &&
                                (x.TipoDocumento == TipoDocumento.PeticaoInicial || x.TipoDocumento == TipoDocumento.CertidaoDivida))
                    .ToList();
            }
        }

        /// <summary>
        /// The attachments (cdTipoDocumento 4) linked to the intermediate petition; the petition's
        /// own document is not among them.
        /// </summary>
        public IList<DocumentoProcesso> ObterAnexosPetIntermediariaPeloCodigo(long codigoPetIntermediaria)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // The filter goes through the PetIntermediaria association, so only documents
                // linked to that petition and of the attachment type are returned.
                return Completo(uow.CreateRepository().Query<DocumentoProcesso>())
                    .Where(x => x.PetIntermediaria.Codigo == codigoPetIntermediaria &&
                                x.TipoDocumento == TipoDocumento.AnexoPeticiaoIntermediaria)
                    .ToList();
            }
        }

        /// <summary>
        /// The highest sequence over every document of the lawsuit plus one; 1 when it has none.
        /// </summary>
        public int ObterProximaSequenciaPeloProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // Casting to int? makes Max yield null for a lawsuit without documents instead of
                // failing; sequences 1, 2 and 5 give 6.
                int? sequencia = uow.CreateRepository().Query<DocumentoProcesso>()
                    .Where(x => x.CodigoProcesso == codigoProcesso).Max(x => (int?)x.NumeroSequencia);
                return (sequencia ?? 0) + 1;
            }
        }

        public void Salvar(DocumentoProcesso documento, IRepository repository)
        {
            // A row with the same lawsuit code and sequence number means the document exists and
            // is updated; otherwise it is inserted.
            if (repository.Query<DocumentoProcesso>().Any(x => x.CodigoProcesso == documento.CodigoProcesso && x.NumeroSequencia == documento.NumeroSequencia))
                repository.Update(documento);
            else
                repository.Save(documento);
        }

        /// <summary>
        /// This eagerly fetches the SAJ document type and the secrecy level, together with the TJE
        /// level nested inside the secrecy level.
        /// </summary>
        private static IQueryable<DocumentoProcesso> Completo(IQueryable<DocumentoProcesso> query)
        {
            return query.Fetch(x => x.TipoDocumentoSAJ)
                .Fetch(x => x.NivelSigilo).ThenFetch(x => x.TJENivelSigilo);
        }
    }
}
