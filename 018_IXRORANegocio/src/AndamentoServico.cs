using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// C# counterpart of the VB AndamentoServico, over the NHibernate domain.
    /// </summary>
    public class AndamentoServico : IAndamentoServico
    {
        /// <summary>
        /// Null when the lawsuit has no movement of that act.
        /// </summary>
        public Andamento ObterPeloTipoAtoEProcesso(int codigoProcesso, TipoAto tipoAto)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Andamento>()
                    .FirstOrDefault(x => x.CodigoProcesso == codigoProcesso && x.TipoAto == tipoAto);
            }
        }

        /// <summary>
        /// The highest sequence of the lawsuit plus one; 1 for a lawsuit with no movement.
        /// </summary>
        public int ObterProximaSequenciaPorProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                int? sequencia = uow.CreateRepository().Query<Andamento>()
                    .Where(x => x.CodigoProcesso == codigoProcesso).Max(x => (int?)x.NumeroSequencia);
                return (sequencia ?? 0) + 1;
            }
        }
    }
}
