/*
 * Maps RepresentanteParteProcesso with a database-generated ID, a PessoaProcesso link and a
 * ParteProcesso link.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class RepresentanteParteProcessoMapeamento : CustomMap<RepresentanteParteProcesso>
    {
        public RepresentanteParteProcessoMapeamento()
        {
            Table("RepresentanteParteProcesso");
            Id(x => x.ID, "idRepresentanteParteProcesso").GeneratedBy.Identity();
            
            // cdProcesso and cdPessoa must follow the order of PessoaProcesso's own key columns.
            References(x => x.PessoaProcesso).Columns("cdProcesso", "cdPessoa");
            References(x => x.ParteProcesso).Column("idParteProcesso");
        }
    }
}
