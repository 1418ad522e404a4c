/*
 * Reports a fixed system version string to the persistence metadata layer.
 */
using Foundation.Persistence.Metadata;
using Foundation.Persistence;

namespace IXRORA.Negocio
{
    public class DatabaseMetadataService : IDatabaseMetadataService
    {
        public string GetSystemVersion()
        {
            return "1.0";
        }
    }
}
