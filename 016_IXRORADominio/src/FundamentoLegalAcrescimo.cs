/*
 * Defines the FundamentoLegalAcrescimo entity and its mapping. Each row pairs a cut-off launch
 * date with text for the triggering facts of correction, fine and interest, and has a
 * database-generated identity.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class FundamentoLegalAcrescimoMapeamento : CustomMap<FundamentoLegalAcrescimo>
    {
        public FundamentoLegalAcrescimoMapeamento()
        {
            Table("FundamentoLegalAcrescimo");
            // With Identity, the database fills ID on insert.
            Id(x => x.ID).GeneratedBy.Identity().Column("idFundamentoLegalAcrescimo");            
            // The unique constraint means no two rows may share the same LancamentoAte date.
            Map(x => x.LancamentoAte).Column("dtLancamentoAte").Not.Nullable().Unique();
            Map(x => x.FatoGeradorCorrecao).Column("dsFatoGeradorCorrecao").Not.Nullable();
            Map(x => x.FatoGeradorMulta).Column("dsFatoGeradorMulta").Not.Nullable();
            Map(x => x.FatoGeradorJuros).Column("dsFatoGeradorJuros").Not.Nullable();            
        }
    }

    public class FundamentoLegalAcrescimo : EntityBase
    {
        public virtual DateTime LancamentoAte { get; set; }
        public virtual String FatoGeradorCorrecao { get; set; }
        public virtual String FatoGeradorMulta { get; set; }
        public virtual String FatoGeradorJuros { get; set; }
    }
}
