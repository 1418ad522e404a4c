/*
 * Declares a lookup of one TipoCompromisso from two int codes, passed with the tipo code first.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface ITipoCompromissoServico
    {
        TipoCompromisso Obter(int codigoTipoCompromisso, int codigoCompromisso);
    }
}
