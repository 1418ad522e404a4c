using Foundation.Persistence;
using Foundation.Services;
using IXRORA.Dominio;
using System.Collections.Generic;
using System.Linq;

namespace IXRORA.Negocio
{
    public class DocumentoProcessoServico : IDocumentoProcessoServico
    {
        /// <summary>
        /// Returns the case's documents in the given folder; ToArray loads them before the unit of
        /// work is disposed.
        /// </summary>
        public IEnumerable<DocumentoProcesso> ObterPelaPasta(int codigoProcesso, string pasta)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<DocumentoProcesso>()
                    .Where(x => x.Processo.Codigo == codigoProcesso && x.Pasta == pasta)
                    .ToArray();
            }
        }
    }
}
