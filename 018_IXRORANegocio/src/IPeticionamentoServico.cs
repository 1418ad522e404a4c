using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Sends initial and intermediate petitions through the court system of the default
    /// municipality's state (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface IPeticionamentoServico
    {
        IntegracaoTipoSistema IntegracaoTipoSistema { get; }

        int PeticionamentoInicial(string[] codigoProcessos);

        bool PeticionamentoInicial(int codigoProcesso);

        bool PeticionamentoInicial(Processo processo);

        int PeticionamentoIntermediario(string[] codigoPeticoes);

        bool PeticionamentoIntermediario(PetIntermediariaSAJ peticao);
    }
}
