/*
 * Defines the OcorrenciaCertidao entity and its mapping, identified by the triple of inclusion
 * date, certificate year and certificate number. Because that identifier is composite, the class
 * overrides Equals and GetHashCode to compare and hash exactly those three properties. Two
 * instances with the same triple therefore count as equal whatever their other fields hold.
 */
using Foundation.Core;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using System;

namespace IXRORA.Dominio
{
    public class OcorrenciaCertidaoMapeamento : CustomMap<OcorrenciaCertidao>
    {
        public OcorrenciaCertidaoMapeamento()
        {
            Table("OcorrenciaCertidao");

            CompositeId()
                .KeyProperty(x => x.DataInclusao, "dtInclusao")
                .KeyProperty(x => x.AnoCertidao, "dtAnoCertidao")
                .KeyProperty(x => x.NumeroCertidao, "nrCertidao");

            // These columns allow null, as their nullable Int32 and DateTime properties do.
            Map(x => x.AnoDistribuicao).Column("anDistribuicao");
            Map(x => x.CodigoProcesso).Column("cdProcesso");
            Map(x => x.DataOcorrencia).Column("dtOcorrencia");
            Map(x => x.NumeroDistribuicao).Column("nrDistribuicao");
            Map(x => x.NumeroOAB).Column("nrOAB");

            // Codigo is a plain required column here, not the identifier.
            Map(x => x.Codigo).Column("cdOcorrencia").Not.Nullable();
            Map(x => x.Descricao).Column("dsOcorrencia").Not.Nullable();
            Map(x => x.Movimento).Column("inMovimento").Not.Nullable();
        }
    }

    public class OcorrenciaCertidao : EntityBase
    {
        public virtual Int32 Codigo { get; set; }
        public virtual String Descricao { get; set; }
        public virtual String Movimento { get; set; }
        public virtual DateTime DataInclusao { get; set; }
        public virtual Int32 AnoCertidao { get; set; }
        public virtual Int32 NumeroCertidao { get; set; }
        public virtual Int32? AnoDistribuicao { get; set; }
        public virtual Int32? CodigoProcesso { get; set; }
        public virtual DateTime? DataOcorrencia { get; set; }
        public virtual String NumeroDistribuicao { get; set; }
        public virtual String NumeroOAB { get; set; }

        /// <summary>
        /// Returns true only for another OcorrenciaCertidao, or a subtype, whose DataInclusao,
        /// AnoCertidao and NumeroCertidao all match. Null or any other type gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            OcorrenciaCertidao objOcorrenciaCertidao = obj as OcorrenciaCertidao;

            // Casting to object makes this a reference null check that skips any == overload.
            if ((object)objOcorrenciaCertidao == null)
            {
                return false;
            }

            if ((this.DataInclusao == objOcorrenciaCertidao.DataInclusao) && (this.AnoCertidao == objOcorrenciaCertidao.AnoCertidao) && (this.NumeroCertidao == objOcorrenciaCertidao.NumeroCertidao))
                return true;
            else
                return false;
        }

        /// <summary>
        /// Combines the runtime type hash with the three key fields, multiplying by 397 and XOR-ing
        /// at each step. As a result, objects of the same type with equal keys produce equal
        /// hashes, which Equals relies on.
        /// </summary>
        public override int GetHashCode()
        {
            return ((this.GetType().GetHashCode() * 397 ^ this.DataInclusao.GetHashCode()) * 397 ^ this.AnoCertidao.GetHashCode()) * 397 ^ this.NumeroCertidao.GetHashCode();
        }
    }
}
