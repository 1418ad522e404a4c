#region Imports

using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for courts copied from the court's system. ObterPeloCodigo returns null when no
    /// court has the given code.
    /// </summary>
    public interface IForoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna o Foro integrado do SAJ pelo código</summary>
        /// <param name="codigo">Código do Foro</param>
        /// <returns>Foro encontrado ou Null</returns>
        Foro ObterPeloCodigo(int codigo);

        /// <summary>Retorna todas os Foros integradas do SAJ</summary>
        /// <returns>Todos os Foros encontrados</returns>
        IEnumerable<Foro> ObterTodos();

        /// <summary>Salva o Foro integrado do SAJ na base de dados</summary>
        /// <param name="foro">Foro integrado do SAJ a ser salvo</param>
        void Salvar(Foro foro);

        #endregion

        #endregion
    }
}
