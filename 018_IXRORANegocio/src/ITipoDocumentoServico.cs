/*
 * Declares three operations on TipoDocumentoSAJ: fetch one by its int code, list them as an
 * IEnumerable, and save one.
 */
using IXRORA.Dominio;
using System.Collections.Generic;

namespace IXRORA.Negocio
{
    public interface ITipoDocumentoServico
    {
        TipoDocumentoSAJ ObterPeloCodigo(int codigo);

        IEnumerable<TipoDocumentoSAJ> ObterTodos();

        void Salvar(TipoDocumentoSAJ tipoDocumento);
    }
}
