/*
 * Declares a single lookup that takes a Certidao and returns its DebitoCertidao, leaving the query
 * to implementing classes.
 */
#region Imports

using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    public interface IDebitoCertidaoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Resgata o débito da certidão</summary>
        DebitoCertidao ObterPelaCertidao(Certidao certidao);

        #endregion

        #endregion
    }
}
