#region Imports

using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that reads case progress entries and hands out the next per-case sequence number.
    /// </summary>
    public interface IAndamentoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Resgata o Andamento pelo tipo de ato e código do processo</summary>
        /// <param name="codigoProcesso">Código do processo associado</param>
        /// <param name="tipoAto">Tipo do ato (Andamento)</param>
        /// <returns>Andamento com o código do Processo</returns>
        Andamento ObterPeloTipoAtoEProcesso(int codigoProcesso, TipoAto tipoAto);

        /// <summary>Obtém a próxima sequência da tabela andamento filtrando pelo código do processo</summary>
        /// <param name="codigoProcesso">Código do processo</param>
        /// <returns>Próxima sequência disponível</returns>
        int ObterProximaSequenciaPorProcesso(int codigoProcesso);

        #endregion

        #endregion
    }
}
