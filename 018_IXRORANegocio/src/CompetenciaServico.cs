/*
 * Reads and saves Competencia entities. ObterTodos returns every competence with its classes and
 * each class's subjects loaded before the unit of work closes.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;
using Foundation.Persistence.NHibernate;

namespace IXRORA.Negocio
{
    public class CompetenciaServico : ICompetenciaServico
    {
        public Competencia ObterPeloCodigo(int codigo)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Competencia>()
                    .FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public IEnumerable<Competencia> ObterTodos()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repo = uow.CreateRepository();
                    // FetchMany loads the classes in the same query, so they can be read after the
                    // unit of work is disposed.
                    var competencias = repo.Query<Competencia>()
                    .FetchMany(x => x.Classes)
                    .ToList();

                // One extra query runs per class: each class is read again with its subjects
                // fetched, and the subject list is copied onto the instance already attached to
                // the competence.
                foreach (var competencia in competencias)
                {
                    foreach (var cl in competencia.Classes)
                    {
                        // First throws if the class code is not found.
                        var classe = repo.Query<Classe>().FetchMany(x => x.Assuntos).First(x => x.Codigo == cl.Codigo);
                        cl.Assuntos = classe.Assuntos;
                    }
                }

                return competencias;

            }
        }

        public void Salvar(Competencia competencia)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // This works the same way as ClasseServico.Salvar: if the code is not found, the
                // entity is inserted; if it is, the entity is updated.
                var saved = ObterPeloCodigo(competencia.Codigo);

                if (saved == null)
                {
                    repository.Save(competencia);
                }
                else
                {
                    repository.Update(competencia);
                }
                uow.Commit();
            }
        }
    }
}
