/*
 * Defines TipoCadastro, with a required description and abbreviated name, mapped to the
 * TipoCadastro table. Its identifier is the inherited ID, stored in cdTipoCadastro and assigned by
 * the application rather than generated.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class TipoCadastroMapeamento : CustomMap<TipoCadastro>
    {
        public TipoCadastroMapeamento()
        {
            Table("TipoCadastro");
            Id(x => x.ID).GeneratedBy.Assigned().Column("cdTipoCadastro");
            Map(x => x.Descricao).Column("dsTipoCadastro").Not.Nullable();
            Map(x => x.NomeAbreviado).Column("naTipoCadastro").Not.Nullable();
        }
    }

    public class TipoCadastro : EntityBase
    {
        public virtual String Descricao { get; set; }
        public virtual String NomeAbreviado { get; set; }
    }
}
