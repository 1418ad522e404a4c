/*
 * Declares a lookup of one RepresentanteProcesso by person code and process code.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface IRepresentanteProcessoServico
    {
        RepresentanteProcesso ObterPelaPessoaEProcesso(int codigoPessoa, int codigoProcesso);
    }
}
