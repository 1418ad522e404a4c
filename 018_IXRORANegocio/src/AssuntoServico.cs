using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Reads and saves the SAJ subjects (C# counterpart of the VB AssuntoServico); Salvar inserts
    /// or updates as the other SAJ table services do.
    /// </summary>
    public class AssuntoServico : IAssuntoServico
    {
        public AssuntoSAJ ObterPeloCodigo(int codigo)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<AssuntoSAJ>().FirstOrDefault(x => x.Codigo == codigo);
            }
        }

        public IEnumerable<AssuntoSAJ> ObterTodos()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<AssuntoSAJ>().ToList();
            }
        }

        public void Salvar(AssuntoSAJ assuntoSaj)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                if (ObterPeloCodigo(assuntoSaj.Codigo) == null)
                    repository.Save(assuntoSaj);
                else
                    repository.Update(assuntoSaj);

                uow.Commit();
            }
        }
    }
}
