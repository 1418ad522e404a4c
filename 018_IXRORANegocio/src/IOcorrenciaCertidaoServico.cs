/*
 * Declares one operation that takes a Processo and a sequence of Certidao and returns an IList of
 * OcorrenciaCertidao.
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
