/*
 * Declares a lookup contract that resolves a PessoaProcesso into its ParteProcesso.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface IParteProcessoServico
    {
        ParteProcesso ObterPorPessoaProcesso(PessoaProcesso pessoaProcesso);
    }
}
