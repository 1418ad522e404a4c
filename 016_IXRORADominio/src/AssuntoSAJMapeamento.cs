/*
 * Maps AssuntoSAJ onto SAJ_Assunto with a name and a national parent code.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class AssuntoSAJMapeamento : CustomMap<AssuntoSAJ>
    {
        public AssuntoSAJMapeamento()
        {
            Table("SAJ_Assunto");
            // Assigned key: the code must be set before saving, because nothing generates it.
            Id(x => x.Codigo, "cdAssuntoSAJ").GeneratedBy.Assigned();

            Map(x => x.Nome, "nmAssuntoSAJ");
            Map(x => x.CodigoAssuntoPaiNacional, "cdAssuntoPaiNacional");
        }
    }
}
