/*
 * Declares access to ParametrosSAJ both through a property and through Obter, plus two conversions
 * from setting strings to certificate store enums.
 */
using IXRORA.Dominio;
using System.Security.Cryptography.X509Certificates;

namespace IXRORA.Negocio
{
    public interface IParametrosSAJServico
    {
        ParametrosSAJ Parametros { get; }
        ParametrosSAJ Obter();
        /// <summary>
        /// Maps a text setting to the X509 StoreLocation enum that selects which certificate store
        /// to open.
        /// </summary>
        StoreLocation CertificadoStoreLocation(string storeLocation);
        StoreName CertificadoStoreName(string storeName);
    }
}
