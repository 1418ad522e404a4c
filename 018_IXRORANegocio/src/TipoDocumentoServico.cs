/*
 * Reads and saves TipoDocumentoSAJ records the same way: lookups by code or of all rows each use a
 * fresh unit of work, and Salvar picks Save or Update by whether the code already exists.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class TipoDocumentoServico : ITipoDocumentoServico
    {
        public TipoDocumentoSAJ ObterPeloCodigo(int codigo)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                return unitOfWork.CreateRepository().Query<TipoDocumentoSAJ>().FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public IEnumerable<TipoDocumentoSAJ> ObterTodos()
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // Materialized with ToList so the rows are read before the unit of work is
                // disposed.
                return unitOfWork.CreateRepository().Query<TipoDocumentoSAJ>().ToList();
            }
        }

        public void Salvar(TipoDocumentoSAJ tipoDocumento)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                // The existence check by Codigo runs in its own unit of work; null leads to Save,
                // a found row to Update.
                if (ObterPeloCodigo(tipoDocumento.Codigo) == null)
                    repository.Save(tipoDocumento);
                else
                    repository.Update(tipoDocumento);
                unitOfWork.Commit();
            }
        }
    }
}
