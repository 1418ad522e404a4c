/*
 * TributoDebito holds one tributo line of a certificate debt: certificate year and number, tributo
 * code, cadastre and debt keys, and nullable amounts. Identity rests only on AnoCertidao,
 * NumeroCertidao and CodigoTributo. The amounts and the other keys take no part in equality or
 * hashing.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class TributoDebito : EntityBase
    {
        public virtual int AnoCertidao { get; set; }
        public virtual int NumeroCertidao { get; set; }
        public virtual int CodigoTributo { get; set; }
        public virtual short TipoCadastro { get; set; }
        public virtual short AnoDebito { get; set; }
        public virtual short CodigoDivida { get; set; }
        public virtual short CodigoSubdivida { get; set; }
        public virtual short NumeroParcela { get; set; }
        public virtual float? NumeroCadastro { get; set; }
        public virtual decimal? ValorTributo { get; set; }
        public virtual decimal? ValorTributoOriginal { get; set; }
        public virtual decimal? ValorJuro { get; set; }
        public virtual decimal? ValorCorrecao { get; set; }
        public virtual decimal? ValorMulta { get; set; }
        public virtual decimal? ValorUFIR { get; set; }

        public override bool Equals(object obj)
        {
            // The runtime types must match exactly, so a derived instance never equals a
            // TributoDebito.
            if ((obj == null) || (this.GetType() != obj.GetType()))
            {
                return false;
            }
            else
            {
                TributoDebito castObj = (TributoDebito)obj;
                // All three keys must match; any mismatch falls through to the final false.
                if (this.AnoCertidao.Equals(castObj.AnoCertidao))
                    if (this.NumeroCertidao.Equals(castObj.NumeroCertidao))
                        if (this.CodigoTributo.Equals(castObj.CodigoTributo))
                            return true;
            }
            return false;
        }

        public override int GetHashCode()
        {
            // Uses the same three keys as Equals, with "|" separators. AnoCertidao 3,
            // NumeroCertidao 15 and CodigoTributo 2 hash the string "3|15|2".
            return ((this.AnoCertidao + "|" + this.NumeroCertidao + "|" + this.CodigoTributo)).GetHashCode();
        }
    }

}
