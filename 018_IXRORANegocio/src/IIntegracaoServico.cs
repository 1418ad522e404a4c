#region Imports

using Foundation.Persistence;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that tracks how far each case got in the electronic court integration. Every method
    /// takes the caller's repository, so reads and writes run inside the caller's unit of work.
    /// </summary>
    public interface IIntegracaoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>
        /// Returns the integration record of the given case code, read through the supplied
        /// repository.
        /// </summary>
        Integracao ObterPeloProcesso(int codigoProcesso, IRepository repository);

        /// <summary>Salva a integração de Petição Inicial</summary>
        /// <param name="processo">Processo da integração</param>
        /// <param name="status">Status da integração</param>
        void SalvarIntegracaoPetInicial(Processo processo, StatusIntegracao status, IRepository repository);


        /// <summary>Salva a integração de Petição Intermediária</summary>
        /// <param name="processo">Processo da integração</param>
        /// <param name="status">Status da integração</param>
        void SalvarIntegracaoPetIntermediaria(Processo processo, StatusIntegracao status, IRepository repository);

        /// <summary>Salva a integração de Intimação</summary>
        /// <param name="processo">Processo da integração</param>
        /// <param name="status">Status da integração</param>
        void SalvarIntegracaoIntimacao(Processo processo, StatusIntegracao status, IRepository repository);

        /// <summary>Salva os dados de Integracao. Caso o registro exista atualiza, caso contrário insere</summary>
        /// <param name="integracao">registro de Integracao </param>
        void Salvar(Integracao integracao, IRepository repository);

        #endregion

        #endregion
    }
}
