/*
 * Declares two queries that both take a process code and a tipoJuntada string and return sequences
 * of ProcessosJuntados.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface IProcessosJuntadosServico
    {
        IEnumerable<ProcessosJuntados> ObterTodosJuntadosPorCodigoProcesso(int codigoProcesso, string tipoJuntada);
        IEnumerable<ProcessosJuntados> ObterTodosPrincipaisPorCodigoProcesso(int codigoProcesso, string tipoJuntada);
    }
}
