/*
 * Declares a parameterless query contract that returns a sequence of Orgao.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface IOrgaoServico
    {
        IEnumerable<Orgao> ObterTodos();
    }
}
