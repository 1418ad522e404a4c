/*
 * Declares queries over PessoaProcesso keyed by an integer process code: two return sequences, and
 * one returns a single record.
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
