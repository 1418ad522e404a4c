/*
 * Maps Endereco rows keyed by person code and address type, with contact and street fields as
 * plain columns. The municipality, street and segment columns are written through scalar
 * properties and also read back through three references: Municipio by cdMunicipio, Logradouro by
 * municipality plus street, and PosicaoLogradouro by municipality, street and segment.
 */
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
	public class EnderecoMapeamento : CustomMap<Endereco>
	{
		public EnderecoMapeamento()
		{
			Table("Endereco");
			CompositeId()
				.KeyProperty(x => x.CodigoPessoa, "cdPessoa")
				.KeyProperty(x => x.TipoEndereco, "inTipoEndereco");

			Map(x => x.CodigoMunicipio).Column("cdMunicipio").Not.Nullable();
			Map(x => x.LocalExtra).Column("inLocalExtra").Not.Nullable();
			Map(x => x.Complemento).Column("dsComplemento");
			Map(x => x.NumeroImovel).Column("nrImovel");
			Map(x => x.TelefoneResidencial).Column("nrTelefoneResidencial");
			Map(x => x.TelefoneCelular).Column("nrTelefoneCelular");
			Map(x => x.TelefoneComercial).Column("nrTelefoneComercial");
			Map(x => x.Fax).Column("nrFax");
			Map(x => x.Email).Column("dsEmail");
			Map(x => x.Bairro).Column("dsBairro");
			Map(x => x.NomeLogradouro).Column("dsLogradouro");
			Map(x => x.CodigoLogradouro).Column("cdLogradouro");
			Map(x => x.CEP).Column("cdCep");
			Map(x => x.NumeroSegmento).Column("nrSegmento");

			References(x => x.Municipio).Column("cdMunicipio").SomenteLeitura();
			References(x => x.PosicaoLogradouro).Columns("cdMunicipio","cdLogradouro","nrSegmento").SomenteLeitura();
			// These columns follow the order of LogradouroMapeamento's composite key, cdMunicipio
			// then cdLogradouro.
			References(x => x.Logradouro).Columns("cdMunicipio", "cdLogradouro").SomenteLeitura();
		}
	}
}
