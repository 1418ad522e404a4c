/*
 * Declares a contract that builds a list of OcorrenciaCertidao entries from one Processo and a
 * sequence of Certidao items.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface IOcorrenciaCertidaoServico
    {
        IList<OcorrenciaCertidao> GeraOcorrenciasProcessoAjuizado(Processo processo, IEnumerable<Certidao> certidoes);
    }
}
