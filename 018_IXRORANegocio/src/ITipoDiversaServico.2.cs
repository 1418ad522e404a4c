/*
 * Declares read-by-code, read-all and save operations for TipoDiversa records.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface ITipoDiversaServico
    {
        TipoDiversa ObterPeloCodigo(int codigo);
        IEnumerable<TipoDiversa> ObterTodos();
        void Salvar(TipoDiversa tipoDiversa);
    }
}
