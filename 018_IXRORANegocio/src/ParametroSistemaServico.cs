/*
 * Reads the first ParametroSistema row, handing out send codes from a stored counter and loading
 * the default municipality with its state.
 */
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class ParametroSistemaServico : IParametroSistemaServico
    {
        /// <summary>
        /// As the legacy ObterProximoCodigoEnvio: 1 when none is stored yet; First throws when the
        /// settings row is missing.
        /// </summary>
        public int ObterCodigoEnvio()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                // A stored 7 is returned and 8 written; the commit before returning makes the next
                // call see 8.
                var parametro = repository.Query<ParametroSistema>().First();
                var codigo = parametro.CodigoProximoEnvio ?? 1;
                parametro.CodigoProximoEnvio = codigo + 1;
                repository.Update(parametro);
                uow.Commit();
                return codigo;
            }
        }

        public Municipio ObterMunicipio()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // The state is fetched together with the municipality, so it can be read after
                // this unit of work is closed.
                return uow.CreateRepository().Query<ParametroSistema>()
                    .Fetch(x => x.MunicipioPadrao).ThenFetch(x => x.UnidadeFederacao)
                    .ToList().First().MunicipioPadrao;
            }
        }
    }
}
