/*
 * Declares one operation that produces a DTOValoresCertidao from a given Certidao.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface ITributoDebitoServico
    {
        DTOValoresCertidao ObterValoresCertidao(Certidao certidao);
    }
}
