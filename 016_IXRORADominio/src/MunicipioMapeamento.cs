/*
 * Maps Municipio with an assigned cdMunicipio identifier, a required name, an optional
 * cdMunicipioTJ column and a UnidadeFederacao reference by sgUf.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
	public class MunicipioMapeamento : CustomMap<Municipio>
	{
		public MunicipioMapeamento()
		{
			Id(x => x.Codigo).GeneratedBy.Assigned().Column("cdMunicipio");
			Map(x => x.Nome).Column("nmMunicipio").Not.Nullable();
            Map(x => x.CodigoTJ).Column("cdMunicipioTJ");
			References(x => x.UnidadeFederacao).Column("sgUf");
		}
	}
}
