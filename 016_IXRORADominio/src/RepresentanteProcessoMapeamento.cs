/*
 * Maps RepresentanteProcesso with a database-generated ID, a required PreferencialParaIntimacao
 * flag and a two-column PessoaProcesso link.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class RepresentanteProcessoMapeamento : CustomMap<RepresentanteProcesso>
    {
        public RepresentanteProcessoMapeamento()
        {
            Table("RepresentanteProcesso");
            Id(x => x.ID, "idRepresentanteProcesso").GeneratedBy.Identity();

            // inIntimacao is mapped not-null, so each saved row needs a value.
            Map(x => x.PreferencialParaIntimacao).Column("inIntimacao").Not.Nullable();
            References(x => x.PessoaProcesso).Columns("cdProcesso", "cdPessoa");
        }
    }
}
