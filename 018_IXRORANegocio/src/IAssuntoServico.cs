#region Imports

using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for subjects copied from the court's system. ObterPeloCodigo returns null when no
    /// subject has the given code.
    /// </summary>
    public interface IAssuntoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna o assunto integrado do SAJ pelo código</summary>
        /// <param name="codigo">Código do Assunto</param>
        /// <returns>Assunto encontrado ou Null</returns>
        AssuntoSAJ ObterPeloCodigo(int codigo);

        /// <summary>Retorna todos os assuntos integrados do SAJ</summary>
        /// <returns>Todos os assuntos encontrados</returns>
        IEnumerable<AssuntoSAJ> ObterTodos();

        /// <summary>Salva o Assunto integrado do SAJ na base de dados</summary>
        /// <param name="assuntoSaj">Assunto integrado do SAJ a ser salvo</param>
        void Salvar(AssuntoSAJ assuntoSaj);

        #endregion

        #endregion
    }
}
