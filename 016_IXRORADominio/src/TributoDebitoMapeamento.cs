/*
 * Maps TributoDebito onto its table, keyed by NumeroCertidao, AnoCertidao and CodigoTributo
 * together, with five further columns required.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class TributoDebitoMapeamento : CustomMap<TributoDebito>
    {
        public TributoDebitoMapeamento()
        {
            Table("TributoDebito");

            // The three parts form the identity with no generator, so all must be set before
            // saving; NHibernate matches such keys through the entity's Equals and GetHashCode.
            CompositeId()
              .KeyProperty(x => x.NumeroCertidao, "nrCertidao")
              .KeyProperty(x => x.AnoCertidao, "dtAnoCertidao")
              .KeyProperty(x => x.CodigoTributo, "cdTributo");

            Map(x => x.TipoCadastro, "cdTipoCadastro").Not.Nullable();
            Map(x => x.AnoDebito, "dtAnoDebito").Not.Nullable();
            Map(x => x.CodigoDivida, "cdDivida").Not.Nullable();
            Map(x => x.CodigoSubdivida, "cdSubDivida").Not.Nullable();
            Map(x => x.NumeroParcela, "nrParcela").Not.Nullable();
            // Columns from here on carry no not-null rule in this mapping.
            Map(x => x.NumeroCadastro, "nrCadastro");
            Map(x => x.ValorTributo, "vlTributo");
            Map(x => x.ValorTributoOriginal, "vlTributoOriginal");
            Map(x => x.ValorJuro, "vlJuro");
            Map(x => x.ValorCorrecao, "vlCorrecao");
            Map(x => x.ValorMulta, "vlMulta");
            Map(x => x.ValorUFIR, "vlUFIR");
        }
    }
}
