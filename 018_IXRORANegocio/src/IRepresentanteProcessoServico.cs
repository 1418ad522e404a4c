/*
 * Declares a lookup of one RepresentanteProcesso from two int codes, passed person first and
 * process second.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface IRepresentanteProcessoServico
    {
        RepresentanteProcesso ObterPelaPessoaEProcesso(int codigoPessoa, int codigoProcesso);
    }
}
