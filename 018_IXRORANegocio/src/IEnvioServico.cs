#region Imports

using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that creates and saves the send record of a case. CriarEnvio takes the send code
    /// from the caller.
    /// </summary>
    public interface IEnvioServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Cria o registro de envio do processo</summary>
        /// <param name="processo">Processo associado</param>
        void CriarEnvio(Processo processo, int codigoEnvio);

        /// <summary>Salva o envio do processo</summary>
        /// <param name="envio">Entidade envio</param>
        void Salvar(Envio envio);

        #endregion

        #endregion
    }
}
