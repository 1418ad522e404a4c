using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    /// <summary>
    /// The case code matches the joined case in one lookup and the main case in the other.
    /// </summary>
    public interface IProcessosJuntadosServico
    {
        /// <summary>
        /// Retorna todos a partir do código do processo e do tipo da juntada 
        /// </summary>
        IEnumerable<ProcessosJuntados> ObterTodosJuntadosPorCodigoProcesso(int codigoProcesso, string tipoJuntada);

        /// <summary>
        /// Retorna todos a partir do código do processo principal e do tipo da juntada 
        /// </summary>
        IEnumerable<ProcessosJuntados> ObterTodosPrincipaisPorCodigoProcesso(int codigoProcesso, string tipoJuntada);
    }
}
