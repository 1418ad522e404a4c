/*
 * Defines Tributo and its mapping, identified by the pair of tax code and cadastre type code. The
 * cadastre code is both part of the key and the column behind the TipoCadastro reference, while
 * TipoTributo is joined by a separate cdTipoTributo column. Equals and GetHashCode are overridden
 * to use only the two key codes, matching the composite identifier.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class TributoMapeamento : CustomMap<Tributo>
    {
        public TributoMapeamento()
        {
            Table("Tributo");
            CompositeId()
                .KeyProperty(x => x.CodigoTributo, "cdTributo")
                .KeyProperty(x => x.CodigoTipoCadastro, "cdTipoCadastro");
            Map(x => x.Descricao).Column("dsTributo").Not.Nullable();
            Map(x => x.NomeAbreviado).Column("naTributo").Not.Nullable();
            Map(x => x.Sigla).Column("sgTributo").Not.Nullable();

            References(x => x.TipoCadastro).Column("cdTipoCadastro").SomenteLeitura();
            References(x => x.TipoTributo).Column("cdTipoTributo");
        }
    }

    public class Tributo : EntityBase
    {
        public virtual Int16 CodigoTributo { get; set; }
        public virtual Int16 CodigoTipoCadastro { get; set; }
        public virtual TipoCadastro TipoCadastro { get; set; }
        public virtual TipoTributo TipoTributo { get; set; }
        public virtual String Descricao { get; set; }
        public virtual String NomeAbreviado { get; set; }
        public virtual String Sigla { get; set; }

        /// <summary>
        /// Returns true only for another Tributo whose CodigoTributo and CodigoTipoCadastro both
        /// match. Descriptions and references are ignored.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            Tributo objTributo = obj as Tributo;

            if ((object)objTributo == null)
            {
                return false;
            }

            if ((this.CodigoTributo == objTributo.CodigoTributo) && (this.CodigoTipoCadastro == objTributo.CodigoTipoCadastro))
                return true;
            else
                return false;
        }

        /// <summary>
        /// Mixes the runtime type hash with both key codes by multiplying by 397 and XOR-ing, so
        /// objects of the same type with equal codes hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return (this.GetType().GetHashCode() * 397 ^ this.CodigoTributo.GetHashCode()) * 397 ^ this.CodigoTipoCadastro.GetHashCode();
        }
    }
}
