#region Imports

using IXRORA.Dominio.SAJ.Webservice;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for agenda codes and for appointments created from summons that match no registered
    /// case.
    /// </summary>
    public interface IAgendaServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Resgata o próximo código disponível na tabela Agenda</summary>
        /// <returns>Próximo código disponível</returns>
        int ObterProximoCodigo();

        /// <summary>Cria uma Agenda do tipo Intimação para compromissos com processo não incluso</summary>
        /// <param name="resposta">Resposta da intimação</param>
        void CriarCompromissoParaProcessoInexistente(IntimacaoResposta resposta);

        #endregion

        #endregion
    }
}
