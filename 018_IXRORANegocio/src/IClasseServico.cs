#region Imports

using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for classes copied from the court's system. Lookup by code returns null when the
    /// code is unknown, so callers must check.
    /// </summary>
    public interface IClasseServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna a Classe integrada do SAJ pelo código</summary>
        /// <param name="codigo">Código da Classe</param>
        /// <returns>Classe encontrada ou Null</returns>
        Classe ObterPeloCodigo(int codigo);

        /// <summary>Retorna todas as Classes integradas do SAJ</summary>
        /// <returns>Todas as classes encontradas</returns>
        IEnumerable<Classe> ObterTodos();

        /// <summary>Salva as Classes integradas do SAJ na base de dados</summary>
        /// <param name="classe">Classe integrada do SAJ a ser salva</param>
        void Salvar(Classe classe);

        #endregion

        #endregion
    }
}
