/*
 * Declares a lookup of one TipoCompromisso keyed by two integer codes.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface ITipoCompromissoServico
    {
        TipoCompromisso Obter(int codigoTipoCompromisso, int codigoCompromisso);
    }
}
