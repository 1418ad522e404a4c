using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Lookup by code, listing and saving all go through this one contract.
    /// </summary>
    public interface ITipoDiversaServico
    {
        TipoDiversa ObterPeloCodigo(int codigo);

        /// <summary>
        /// Retorna todos os Tipos de Entrega da successora.
        /// </summary>
        /// <returns>Retornando todos os tipos de certidões de entrega que estão na tabela </returns>
        IEnumerable<TipoDiversa> ObterTodos();

        void Salvar(TipoDiversa tipoDiversa);
    }
}
