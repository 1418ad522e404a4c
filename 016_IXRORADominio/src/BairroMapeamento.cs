/*
 * Maps Bairro rows keyed by municipality code plus neighbourhood code. The cdMunicipio column is
 * both part of the key and the column behind the Municipio reference.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
	public class BairroMapeamento : CustomMap<Bairro>
	{
		public BairroMapeamento()
		{
			Table("Bairro");
			CompositeId()
				.KeyProperty(x => x.CodigoMunicipio, "cdMunicipio")
				.KeyProperty(x => x.CodigoBairro, "cdBairro");

			References(x => x.Municipio).Column("cdMunicipio").SomenteLeitura();
			Map(x => x.Nome).Column("nmBairro").Not.Nullable();
		}
	}
}
