using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// The system settings (ParametroSistema) as 015 (IXRORA.Core) reads them; the VB
    /// IParametroSistemaServico of IXRORA.Negocio.VB keeps the key/value settings.
    /// </summary>
    public interface IParametroSistemaServico
    {
        /// <summary>Takes the next send code (cdProximoEnvio) and stores the one after it</summary>
        int ObterCodigoEnvio();

        /// <summary>The default municipality, with its state</summary>
        Municipio ObterMunicipio();
    }
}
