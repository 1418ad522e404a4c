/*
 * Loads the single ParametrosSAJ record and caches it per instance. It also turns text settings
 * into certificate store enums.
 */
using System;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using IXRORA.Dominio;


namespace IXRORA.Negocio
{
    public class ParametrosSAJServico : IParametrosSAJServico
    {
        private ParametrosSAJ _parametros;

        public ParametrosSAJ Parametros
        {
            get
            {
                // Loaded on first access only; later reads return the cached object, even if the
                // database changes.
                if (_parametros == null)
                    _parametros = Obter();
                return _parametros;
            }
        }

        public ParametrosSAJ Obter()
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                // First throws when the table is empty. TJEMotivoGRERJAusente is eager-loaded so
                // it stays usable after the unit of work is disposed.
                return repository.Query<ParametrosSAJ>().Fetch(x => x.TJEMotivoGRERJAusente).First();
            }
        }

        public virtual StoreLocation CertificadoStoreLocation(string storeLocation)
        {
            // Enum.Parse is case-sensitive here and throws ArgumentException for a name that is
            // not a StoreLocation member.
            return (StoreLocation)Enum.Parse(typeof(StoreLocation), storeLocation);
        }

        public virtual StoreName CertificadoStoreName(string storeName)
        {
            return (StoreName)Enum.Parse(typeof(StoreName), storeName);
        }

    }
}
