#region Imports

using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for competences copied from the court's system. A missing code gives null, not an
    /// exception, according to the contract.
    /// </summary>
    public interface ICompetenciaServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna a Competência integrada do SAJ pelo código</summary>
        /// <param name="codigo">Código da Competência</param>
        /// <returns>Competência encontrada ou Null</returns>
        Competencia ObterPeloCodigo(int codigo);

        /// <summary>Retorna todas as Competências integradas do SAJ</summary>
        /// <returns>Todas as Competências encontradas</returns>
        IEnumerable<Competencia> ObterTodos();

        /// <summary>Salva a Competência integrada do SAJ na base de dados</summary>
        /// <param name="competencia">Competência integrada do SAJ a ser salva</param>
        void Salvar(Competencia competencia);

        #endregion

        #endregion
    }
}
