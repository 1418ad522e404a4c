/*
 * Exposes ParametrosSAJ both as a property and through Obter. It also maps strings to the X509
 * StoreLocation and StoreName enums, which identify a certificate store.
 */
using IXRORA.Dominio;
using System.Security.Cryptography.X509Certificates;

namespace IXRORA.Negocio
{
    public interface IParametrosSAJServico
    {
        ParametrosSAJ Parametros { get; }

        ParametrosSAJ Obter();

        StoreLocation CertificadoStoreLocation(string storeLocation);

        StoreName CertificadoStoreName(string storeName);
    }
}
