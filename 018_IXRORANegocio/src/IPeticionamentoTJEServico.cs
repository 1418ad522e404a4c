using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Initial petitions through the TJE (CNJ MNI 2.2.2) service (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface IPeticionamentoTJEServico
    {
        bool PeticionamentoInicial(Processo processo);
    }
}
