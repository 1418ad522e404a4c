/*
 * Reads and saves TipoDiversa records; each call opens and disposes its own unit of work, and
 * Salvar chooses insert or update by looking the code up through ObterPeloCodigo.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class TipoDiversaServico : ITipoDiversaServico
    {
        public TipoDiversa ObterPeloCodigo(int codigo)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                return unitOfWork.CreateRepository().Query<TipoDiversa>().FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public IEnumerable<TipoDiversa> ObterTodos()
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // ToList runs the query now, while the unit of work is still open, rather than
                // after the using block disposes it.
                return unitOfWork.CreateRepository().Query<TipoDiversa>().ToList();
            }
        }

        public void Salvar(TipoDiversa tipoDiversa)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                // This lookup opens a separate unit of work; null means the code is new, so Save,
                // otherwise Update.
                if (ObterPeloCodigo(tipoDiversa.Codigo) == null)
                    repository.Save(tipoDiversa);
                else
                    repository.Update(tipoDiversa);
                unitOfWork.Commit();
            }
        }
    }
}
