/*
 * Maps TipoDiversa onto SAJ_TipoDiversa as a code with a required description.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TipoDiversaMapeamento : CustomMap<TipoDiversa>
    {
        public TipoDiversaMapeamento()
        {
            Table("SAJ_TipoDiversa");
            // Assigned key: Codigo must be set before saving.
            Id(x => x.Codigo, "cdTipoDiversa").GeneratedBy.Assigned();

            Map(x => x.Descricao, "nmTipoDiversa").Not.Nullable();
        }
    }
}
