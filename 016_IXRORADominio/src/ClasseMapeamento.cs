/*
 * Maps Classe onto SAJ_Classe, with its Assuntos stored many-to-many through a join table.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class ClasseMapeamento : CustomMap<Classe>
    {
        public ClasseMapeamento()
        {
            Table("SAJ_Classe");
            Id(x => x.Codigo, "cdClasseSAJ").GeneratedBy.Assigned();
            Map(x => x.Nome, "nmClasseSAJ");

            // Each SAJ_Classe_Assunto row pairs cdClasseSAJ, this class's key, with cdAssuntoSAJ.
            HasManyToMany(x => x.Assuntos)
                .Table("SAJ_Classe_Assunto")
                .ParentKeyColumn("cdClasseSAJ").ChildKeyColumn("cdAssuntoSAJ");
        }
    }
}
