/*
 * Maps Advogado rows to the Advogado table, keyed by the pair of OAB number and UF. The sgUf
 * column also feeds the UnidadeFederacao reference.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
	public class AdvogadoMapeamento : CustomMap<Advogado>
	{
		public AdvogadoMapeamento()
		{
			Table("Advogado");
			CompositeId()
				.KeyProperty(x => x.NumeroOAB, "nrOAB")
				.KeyProperty(x => x.SiglaUF, "sgUf");
			Map(x => x.EhProcurador).Column("inProcurador").Not.Nullable();

			References(x => x.UnidadeFederacao).Column("sgUf").SomenteLeitura();
			References(x => x.Pessoa).Column("cdPessoa");
		}
	}
}
