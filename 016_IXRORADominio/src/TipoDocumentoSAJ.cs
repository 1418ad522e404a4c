using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// TipoDocumentoSAJ pairs a code and description with an optional short CodigoTipoDocumentoCNJ.
    /// </summary>
    public class TipoDocumentoSAJ : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Descricao { get; set; }
        public virtual short? CodigoTipoDocumentoCNJ { get; set; }
    }
}
