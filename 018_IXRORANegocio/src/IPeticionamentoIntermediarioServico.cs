using System.Collections.Generic;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Reads and saves the intermediate petitions of SAJ_PetIntermediaria (implemented in 015,
    /// IXRORA.Core).
    /// </summary>
    public interface IPeticionamentoIntermediarioServico
    {
        void Salvar(PetIntermediariaSAJ peticao, Processo processo, Andamento andamento, IEnumerable<DocumentoProcesso> documentos, IRepository repository);

        void Salvar(PetIntermediariaSAJ peticao);

        PetIntermediariaSAJ ObterPeloCodigo(long codigoPeticao);
    }
}
