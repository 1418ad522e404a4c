#region Imports

using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service that looks up lawyers through the person record they are linked to.
    /// </summary>
    public interface IAdvogadoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Resgata o Advogado pela pessoa</summary>
        /// <param name="codigoPessoa">Código da pessoa do Advogado</param>
        /// <returns>Advogado resgatado ou null</returns>
        Advogado ObterPelaPessoa(int codigoPessoa);

        #endregion

        #endregion
    }
}
