using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Petitions through SAJ (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface IPeticionamentoSAJServico
    {
        bool PeticionamentoInicial(Processo processo);

        bool PeticionamentoIntermediario(PetIntermediariaSAJ peticao);
    }
}
