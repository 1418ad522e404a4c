/*
 * Reads and saves Classe entities, and each public method opens its own unit of work.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence.NHibernate;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class ClasseServico : IClasseServico
    { 
        public Classe ObterPeloCodigo(int codigo)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Classe>()
                    .FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public IEnumerable<Classe> ObterTodos()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Classe>().ToList();
            }
        }

        public void Salvar(Classe classe)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // The existence check runs in a separate unit of work of its own through
                // ObterPeloCodigo; a null result decides between insert and update.
                var saved = ObterPeloCodigo(classe.Codigo);

                if (saved == null)
                {
                    // This is a new code, so the entity is inserted; an existing code goes through
                    // Update instead.
                    repository.Save(classe);
                }
                else
                {
                    repository.Update(classe);
                }
                // Neither branch is written until this commit.
                uow.Commit();
            }
        }
    }
}
