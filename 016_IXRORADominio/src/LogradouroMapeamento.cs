/*
 * Maps Logradouro rows keyed by municipality code plus street code, with full and abbreviated
 * names both required. The cdMunicipio column is reused for the Municipio reference.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
	public class LogradouroMapeamento : CustomMap<Logradouro>
	{
		public LogradouroMapeamento()
		{
			Table("Logradouro");
			CompositeId()
				.KeyProperty(x => x.CodigoMunicipio, "cdMunicipio")
				.KeyProperty(x => x.CodigoLogradouro, "cdLogradouro");

			Map(x => x.Nome).Column("nmLogradouro").Not.Nullable();
			Map(x => x.NomeAbreviado).Column("naLogradouro").Not.Nullable();

			References(x => x.Municipio).Column("cdMunicipio").SomenteLeitura();
		}
	}
}
