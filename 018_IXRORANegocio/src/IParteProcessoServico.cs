/*
 * Declares a lookup that takes a PessoaProcesso and returns a single ParteProcesso.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface IParteProcessoServico
    {
        ParteProcesso ObterPorPessoaProcesso(PessoaProcesso pessoaProcesso);
    }
}
