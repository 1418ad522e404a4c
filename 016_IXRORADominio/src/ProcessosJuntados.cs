/*
 * ProcessosJuntados records that one process was joined to another, by code and by reference, with
 * the kind and optional date of joining. It does not derive from EntityBase, and its equality
 * rests on the two codes alone.
 */
using System;

namespace IXRORA.Dominio
{
    public class ProcessosJuntados
    {
        public virtual int CodigoProcessoPrincipal { get; set; }
        public virtual int CodigoProcessoJuntado { get; set; }
        public virtual Processo ProcessoPrincipal { get; set; }
        public virtual Processo ProcessoJuntado { get; set; }
        public virtual string TipoJuntada { get; set; }
        public virtual DateTime? DataJuntada { get; set; }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
           var target = obj as ProcessosJuntados;
            if (target == null) return false;
            // The pair is compared in order, so (100, 200) never equals (200, 100).
            if (CodigoProcessoPrincipal == target.CodigoProcessoPrincipal &&
                CodigoProcessoJuntado == target.CodigoProcessoJuntado) return true;

            return false;
        }

        public override int GetHashCode()
        {
            // The hash mixes the runtime type's hash with both codes, multiplying by 397 and
            // XOR-ing at each step.
            int hashCode = GetType().GetHashCode();
            hashCode = (hashCode * 397) ^ CodigoProcessoPrincipal.GetHashCode();
            hashCode = (hashCode * 397) ^ CodigoProcessoJuntado.GetHashCode();
            return hashCode;
        }
    }
}
