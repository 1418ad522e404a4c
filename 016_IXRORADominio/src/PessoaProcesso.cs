/*
 * PessoaProcesso ties a Pessoa to a process through CodigoProcesso and CodigoPessoa. It also holds
 * string flags, a ParteProcesso and a list of RepresentanteProcesso. The code pair alone decides
 * equality and hashing.
 */
using System.Collections.Generic;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class PessoaProcesso : EntityBase
    {
        public virtual int CodigoProcesso { get; set; }
        public virtual int CodigoPessoa { get; set; }
        public virtual int TipoPessoa { get; set; }
        public virtual string Principal { get; set; }
        public virtual string Cliente { get; set; }
        public virtual Pessoa Pessoa { get; set; }
        public virtual ParteProcesso ParteProcesso { get; set; }
        public virtual IList<RepresentanteProcesso> RepresentantesProcesso { get; set; }

        public virtual bool EhPrincipal()
        {
            // Only the exact string "S" counts; "s", " S" or null give false.
            return this.Principal == "S";
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            var target = obj as PessoaProcesso;
            if (target == null) return false;
            if (CodigoProcesso == target.CodigoProcesso
                && CodigoPessoa == target.CodigoPessoa) return true;

            return false;
        }

        public override int GetHashCode()
        {
            // Using typeof rather than GetType keeps the hash the same for derived instances. That
            // matches Equals, which accepts any PessoaProcesso through as.
            int hashCode = typeof(PessoaProcesso).GetHashCode();
            hashCode = (hashCode * 397) ^ CodigoProcesso.GetHashCode();
            hashCode = (hashCode * 397) ^ CodigoPessoa.GetHashCode();
            return hashCode;
        }
    }
}
