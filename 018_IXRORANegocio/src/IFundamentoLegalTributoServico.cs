#region Imports

using System;
using System.Collections.Generic;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that picks the legal basis of a tax debt. The result depends on the tax, the
    /// registration type and the inscription date.
    /// </summary>
    public interface IFundamentoLegalTributoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Obtém os fundamentos do débito de um determinado tributo e tipo de cadastro e data de inscrição</summary>
        /// <param name="codigoTributo">Codigo do tributo</param>
        /// <param name="codigoTipoCadastro">Codigo do tipo de cadastro</param>
        /// <returns>Fundamento legal para o débito</returns>
        FundamentoLegalTributo ObterPeloTributoETipoCadastro(int codigoTributo, int codigoTipoCadastro,
            DateTime dataInscricaoDebito);

        /// <summary>Obtém os fundamentos do débito da certidão.</summary>
        /// <param name="certidao">Certidão com codigo do Tributo</param>
        /// <param name="debito">Debito com o código do tipo de cadastro e data de inscrição do débito</param>
        /// <returns>Fundamento legal para o débito</returns>
        IList<FundamentoLegalTributo> ObterPelaCertidaoEDebito(Certidao certidao, DebitoCertidao debito);

        #endregion

        #endregion
    }
}
