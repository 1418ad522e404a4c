/*
 * Declares read-by-code, read-all and save operations for TipoDocumentoSAJ records; Salvar returns
 * nothing to the caller.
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
