/*
 * Defines TipoTributo and its mapping. A single-character code is the assigned identifier in
 * cdTipoTributo, with a required description and abbreviated name. Tributo references this type
 * through its own cdTipoTributo column.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class TipoTributoMapeamento : CustomMap<TipoTributo>
    {
        public TipoTributoMapeamento()
        {
            Table("TipoTributo");
            Id(x => x.Codigo).GeneratedBy.Assigned().Column("cdTipoTributo");
            Map(x => x.Descricao).Column("dsTipoTributo").Not.Nullable();
            Map(x => x.NomeAbreviado).Column("naTipoTributo").Not.Nullable();
        }
    }

    public class TipoTributo : EntityBase
    {
        public virtual char Codigo { get; set; }
        public virtual String Descricao { get; set; }
        public virtual String NomeAbreviado { get; set; }
    }
}
