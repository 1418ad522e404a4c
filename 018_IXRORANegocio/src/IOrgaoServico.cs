/*
 * Declares a service whose single method returns Orgao entities as an IEnumerable.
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
