/*
 * Defines FundamentoLegalTributo and its mapping. Each row links a Tributo, through that entity's
 * two-column key, to a cut-off date and a triggering-fact text, and has a database-generated
 * identity.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class FundamentoLegalTributoMapeamento : CustomMap<FundamentoLegalTributo>
    {
        public FundamentoLegalTributoMapeamento()
        {
            Table("FundamentoLegalTributo");
            Id(x => x.ID).GeneratedBy.Identity().Column("idFundamentoLegalTributo");
            // These columns match TributoMapeamento's composite key order: tax code, then cadastre
            // type.
            References(x => x.Tributo).Columns("cdTributo", "cdTipoCadastro");
            // The uniqueness applies to the date alone, not to the date per Tributo.
            Map(x => x.LancamentoAte).Column("dtLancamentoAte").Not.Nullable().Unique();
            Map(x => x.FatoGerador).Column("dsFatoGerador").Not.Nullable();            
        }
    }

    public class FundamentoLegalTributo : EntityBase
    {
        public virtual Tributo Tributo { get; set; }
        public virtual DateTime LancamentoAte { get; set; }
        public virtual String FatoGerador { get; set; }
    }
}
