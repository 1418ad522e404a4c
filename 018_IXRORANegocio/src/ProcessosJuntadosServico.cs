using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// C# counterpart of the VB ProcessosJuntadosServico, over the NHibernate domain.
    /// </summary>
    public class ProcessosJuntadosServico : IProcessosJuntadosServico
    {
        /// <summary>
        /// The joinings of this type in which the lawsuit is the one joined (cdProcessoJuntado), as
        /// the legacy VerificarSeExisteJuntados looks them up.
        /// </summary>
        public IEnumerable<ProcessosJuntados> ObterTodosJuntadosPorCodigoProcesso(int codigoProcesso, string tipoJuntada)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<ProcessosJuntados>()
                    .Where(x => x.CodigoProcessoJuntado == codigoProcesso && x.TipoJuntada == tipoJuntada).ToList();
            }
        }

        /// <summary>
        /// The joinings of this type in which the lawsuit is the principal one.
        /// </summary>
        public IEnumerable<ProcessosJuntados> ObterTodosPrincipaisPorCodigoProcesso(int codigoProcesso, string tipoJuntada)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<ProcessosJuntados>()
                    .Where(x => x.CodigoProcessoPrincipal == codigoProcesso && x.TipoJuntada == tipoJuntada).ToList();
            }
        }
    }
}
