using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// C# counterpart of the VB OrgaoServico, over the NHibernate domain.
    /// </summary>
    public class OrgaoServico : IOrgaoServico
    {
        public IEnumerable<Orgao> ObterTodos()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Orgao>().Fetch(x => x.Foro).ToList();
            }
        }
    }
}
