/*
 * Reads a lawsuit's certificates, either by lawsuit code or by lawsuit entity, ordered by year and
 * then by certificate number.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class CertidaoServico : ICertidaoServico
    {
        public IEnumerable<Certidao> ObterPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                
                // ToList runs the query before the unit of work is disposed, so callers get a
                // filled list rather than a deferred query.
                return repository.Query<Certidao>()
                    .Where(x => x.Processo.Codigo == codigoProcesso)
                    .OrderBy(x => x.Ano)
                    .ThenBy(x => x.NumeroCertidao)
                    .ToList();
            }
        }

        public IEnumerable<Certidao> ObterPeloProcesso(Processo processo)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                return repository.Query<Certidao>()
                    .Where(x => x.Processo == processo)
                    .OrderBy(x => x.Ano)
                    .ThenBy(x => x.NumeroCertidao)
                    .ToList();
            }
        }
    }
}
