#region Imports

using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for the certificates of a case. There are two overloads, one taking the case code
    /// and one taking the case entity itself.
    /// </summary>
    public interface ICertidaoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna a lista de certidões associadas a um Código de Processo</summary>
        /// <param name="codigoProcesso">Código do processo</param>
        /// <returns>Lista de Certidões encontradas</returns>
        IEnumerable<Certidao> ObterPeloCodigoProcesso(int codigoProcesso);

        /// <summary>Retorna a lista de certidões associadas ao processo</summary>
        /// <param name="processo">Processo associado</param>
        /// <returns>Lista de certidões associadas</returns>
        IEnumerable<Certidao> ObterPeloProcesso(Processo processo);

        #endregion

        #endregion
    }
}
