/*
 * Declares queries keyed by an int process code. Two of them return sequences of PessoaProcesso,
 * and one returns a single PessoaProcesso.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface IPessoaProcessoServico
    {
        IEnumerable<PessoaProcesso> ObterTodosPeloCodigoProcesso(int codigoProcesso);

        IEnumerable<PessoaProcesso> ObterAutorReuPeloCodigoProcesso(int codigoProcesso);

        PessoaProcesso ObterAutorPrincipalPeloCodigoProcesso(int codigoProcesso);
    }
}
