using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Logs on to the SAJ court service (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface IAutenticacaoServico
    {
        bool EfetuaLogon(long numeroEnvio, int? codigoProcesso = null, FaseIntegracao fase = null);
    }
}
