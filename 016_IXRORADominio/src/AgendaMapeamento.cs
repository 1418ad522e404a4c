/*
 * Maps Agenda entries to the Agenda table, identified by a code. Date, description, type, person,
 * process and settlement flag are plain columns, and TipoCompromisso is a reference.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{	
	public class AgendaMapeamento : CustomMap<Agenda>
	{
		public AgendaMapeamento()
		{
			Table("Agenda");
            // The identifier is Assigned, so Codigo must be set before saving.
            Id(x => x.Codigo, "cdAgenda").GeneratedBy.Assigned();
            Map(x => x.Data).Column("dtCompromisso").Not.Nullable();
            Map(x => x.Descricao).Column("dsCompromisso").Not.Nullable();
            Map(x => x.Tipo).Column("inTipoCompromisso").Not.Nullable();
            Map(x => x.CodigoPessoa).Column("cdPessoa").Not.Nullable();
            Map(x => x.CodigoProcesso).Column("cdProcesso");
            Map(x => x.Baixado).Column("InBaixado");
            Map(x => x.CodigoCompromisso).Column("cdCompromisso");
            References(x => x.TipoCompromisso).Column("cdTipoCompromisso");
		}
	}
}
