/*
 * Maps Foro onto SAJ_Foro, with an assigned key, a name and its Competencias linked many-to-many.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class ForoMapeamento : CustomMap<Foro>
    {
        public ForoMapeamento()
        {
            Table("SAJ_Foro");
            Id(x => x.Codigo, "cdForoSAJ").GeneratedBy.Assigned();

            Map(x => x.Nome, "nmForoSAJ");

            // Each SAJ_Foro_Competencia row pairs cdForoSAJ with cdCompetenciaSAJ, the key
            // CompetenciaMapeamento uses.
            HasManyToMany(x => x.Competencias)
                .Table("SAJ_Foro_Competencia")
                .ParentKeyColumn("cdForoSAJ").ChildKeyColumn("cdCompetenciaSAJ");
        }
    }
}
