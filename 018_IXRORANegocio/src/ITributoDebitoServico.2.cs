/*
 * Declares a contract that derives a DTOValoresCertidao of values from one Certidao.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface ITributoDebitoServico
    {
        DTOValoresCertidao ObterValoresCertidao(Certidao certidao);
    }
}
