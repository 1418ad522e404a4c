/*
 * Defines TJENivelSigilo, a code and a required description. The Int16 code is the identifier and
 * is assigned by the application, so it must be set before saving.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class TJENivelSigiloMapeamento : CustomMap<TJENivelSigilo>
    {
        public TJENivelSigiloMapeamento()
        {
            Table("TJE_NivelSigilo");
            Id(x => x.Codigo, "cdNivelSigiloTJE").GeneratedBy.Assigned();
            Map(x => x.Descricao).Column("dsNivelSigiloTJE").Not.Nullable();
        }
    }

    public class TJENivelSigilo : EntityBase
    {
        public virtual Int16 Codigo { get; set; }
        public virtual String Descricao { get; set; }
    }
}
