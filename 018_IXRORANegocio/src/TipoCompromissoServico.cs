/*
 * Fetches one TipoCompromisso matching both its own code and CodigoCompromisso, or null when none
 * does; the unit of work is disposed as soon as the query returns.
 */
using Foundation.Persistence;
using IXRORA.Dominio;
using System.Linq;

namespace IXRORA.Negocio
{

    public class TipoCompromissoServico : ITipoCompromissoServico
    {
        #region ITipoCompromissoServico Members

        public TipoCompromisso Obter(int codigoTipoCompromisso, int codigoCompromisso)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                return unitOfWork.CreateRepository().Query<TipoCompromisso>().FirstOrDefault(x => x.Codigo == codigoTipoCompromisso && x.CodigoCompromisso == codigoCompromisso);
            }
        }

        #endregion
    }
}
