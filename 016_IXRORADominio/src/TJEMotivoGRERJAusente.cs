/*
 * Defines TJEMotivoGRERJAusente, a code and name pair with a database-generated idMotivo identity.
 * ParametrosSAJ references it through idMotivoGRERJAusente.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TJEMotivoGRERJAusenteMapeamento : CustomMap<TJEMotivoGRERJAusente>
    {
        public TJEMotivoGRERJAusenteMapeamento()
        {
            Table("TJE_Motivo_GRERJ_Ausente");
            Id(x => x.ID, "idMotivo").GeneratedBy.Identity();
            // Codigo is text and is separate from the ID key.
            Map(x => x.Codigo, "cdMotivo");
            Map(x => x.Nome, "nmMotivo");
        }
    }

    public class TJEMotivoGRERJAusente : EntityBase
    {
        public virtual string Codigo { get; set; }
        public virtual string Nome { get; set; }
    }
}
