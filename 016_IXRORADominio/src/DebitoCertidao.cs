/*
 * DebitoCertidao records one installment of a debt listed under a Certidao, with book, page and
 * inscription numbers and several dates. Equality and hashing use only Ano, CodigoSubDivida and
 * NumeroParcela. The Certidao reference and the other fields take no part, and the runtime types
 * must match exactly.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class DebitoCertidao : EntityBase
    {
        public virtual Certidao Certidao { get; set; }
        public virtual int Ano { get; set; }
        public virtual int CodigoSubDivida { get; set; }
        public virtual int NumeroParcela { get; set; }
        public virtual DateTime DataInscricao { get; set; }
        public virtual int NumeroLivro { get; set; }
        public virtual int NumeroFolha { get; set; }
        public virtual int NumeroInscricao { get; set; }
        public virtual DateTime DataAjuizamento { get; set; }
        public virtual int QuantidadeParcelas { get; set; }
        public virtual DateTime DataVencimento { get; set; }
        public virtual DateTime DataLancamento { get; set; }

        public override bool Equals(object obj)
        {
            if ((obj == null) || (this.GetType() != obj.GetType())) return false;
            DebitoCertidao castObj = (DebitoCertidao)obj;
            return this.Ano.Equals(castObj.Ano) && 
                this.CodigoSubDivida.Equals(castObj.CodigoSubDivida) && 
                this.NumeroParcela.Equals(castObj.NumeroParcela);
        }

        public override int GetHashCode()
        {
            // The "|" separators keep combinations apart: 1, 23, 4 gives "1|23|4" and 12, 3, 4
            // gives "12|3|4", while both would be "1234" without them.
            return ((this.Ano + "|" + this.CodigoSubDivida + "|" + this.NumeroParcela)).GetHashCode();
        }
    }
}
