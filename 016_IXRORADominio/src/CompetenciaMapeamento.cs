/*
 * Maps Competencia onto SAJ_Competencia, with an assigned key, a name and its Classes linked
 * many-to-many.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class CompetenciaMapeamento : CustomMap<Competencia>
    {
        public CompetenciaMapeamento()
        {
            Table("SAJ_Competencia");
            Id(x => x.Codigo, "cdCompetenciaSAJ").GeneratedBy.Assigned();

            Map(x => x.Nome, "nmCompetenciaSAJ");

            // SAJ_Competencia_Classe rows pair cdCompetenciaSAJ, this key, with cdClasseSAJ, the
            // key ClasseMapeamento uses.
            HasManyToMany(x => x.Classes)
                .Table("SAJ_Competencia_Classe")
                .ParentKeyColumn("cdCompetenciaSAJ").ChildKeyColumn("cdClasseSAJ");
        }
    }
}
