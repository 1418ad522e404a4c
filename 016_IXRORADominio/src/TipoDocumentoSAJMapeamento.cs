/*
 * Maps TipoDocumentoSAJ onto SAJ_TipoDocumento with an assigned code, a required description and a
 * CNJ type code column.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TipoDocumentoSAJMapeamento : CustomMap<TipoDocumentoSAJ>
    {
        public TipoDocumentoSAJMapeamento()
        {
            Table("SAJ_TipoDocumento");
            // Assigned key: the code comes from the caller, since no generator is set.
            Id(x => x.Codigo, "cdTipoDocumentoSAJ").GeneratedBy.Assigned();

            Map(x => x.Descricao, "nmTipoDocumentoSAJ").Not.Nullable();
            Map(x => x.CodigoTipoDocumentoCNJ, "cdTipoDocumentoCNJ");
        }
    }
}
