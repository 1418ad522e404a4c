#region Imports

using System;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that picks the legal basis for debt surcharges that applies on a debt's inscription
    /// date.
    /// </summary>
    public interface IFundamentoLegalAcrescimoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Obtém os fundamentos do acréscimo de um debito (por codigo do fundamento legal) em uma determinada data</summary>
        /// <param name="debitoDataInscricao">Data de inscrição</param>
        /// <returns>Fundamento legal do débito</returns>
        FundamentoLegalAcrescimo ObterPelaDataInscricao(DateTime debitoDataInscricao);

        #endregion

        #endregion
    }
}
