/*
 * Defines TJEManifestante and its mapping to TJE_Manifestante: a database-generated ID, identifier
 * and password text, and the linked Pessoa by cdPessoa.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TJEManifestanteMapeamento : CustomMap<TJEManifestante>
    {
        public TJEManifestanteMapeamento()
        {
            Table("TJE_Manifestante");
            // With Identity, the database assigns ID on insert.
            Id(x => x.ID, "idManifestante").GeneratedBy.Identity();

            Map(x => x.Identificador).Column("ideManifestante");
            Map(x => x.Senha).Column("dsSenhaManifestante");

            References(x => x.Pessoa).Column("cdPessoa");
        }
    }

    public class TJEManifestante : EntityBase
    {
        public virtual Pessoa Pessoa { get; set; }
        public virtual string Identificador { get; set; }
        public virtual string Senha { get; set; }
    }
}
