/*
 * Reads and writes Foro records, each call opening its own unit of work. Lookups return detached
 * results. Salvar picks insert or update by checking whether the code already exists.
 */
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class ForoServico : IForoServico
    {
        public Foro ObterPeloCodigo(int codigo)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                return repository.Query<Foro>().FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public System.Collections.Generic.IEnumerable<Foro> ObterTodos()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // Competencias are eager-loaded and the list is built with ToList before the unit
                // of work is disposed, so callers can walk the collection afterwards.
                return repository.FetchStrategy<Foro>().FetchMany(x => x.Competencias).Affect(
                    repository.Query<Foro>()).ToList();
            }
        }

        public void Salvar(Foro foro)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // The existence check runs through ObterPeloCodigo, which opens its own separate
                // unit of work; a null result means insert.
                if (ObterPeloCodigo(foro.Codigo) == null)
                    repository.Save(foro);
                else
                    repository.Update(foro);

                uow.Commit();
            }
        }
    }
}
