/*
 * Certidao is a persisted entity identified by the pair Ano and NumeroCertidao. NomeArquivoPdf,
 * Equals and GetHashCode all use that same pair.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class Certidao : EntityBase
    {
        public virtual int NumeroCertidao { get; set; }
        public virtual int Ano { get; set; }
        public virtual Pessoa Pessoa { get; set; }
        public virtual Processo Processo { get; set; }
        public virtual DateTime DataEmissao { get; set; }
        public virtual char OrigemDados { get; set; }
        public virtual string NomeArquivoImportacao { get; set; }

        public virtual string NomeArquivoPdf()
        {
            // Ano 7 and NumeroCertidao 42 give "CDA7_42.pdf".
            return string.Format("CDA{0}_{1}.pdf", Ano, NumeroCertidao);
        }

        public override bool Equals(object obj)
        {
            // The runtime types must match exactly, so an instance of a derived type never equals
            // a Certidao.
            if ((obj == null) || (this.GetType() != obj.GetType())) return false;
            Certidao castObj = (Certidao)obj;
            return this.Ano.Equals(castObj.Ano) && this.NumeroCertidao.Equals(castObj.NumeroCertidao);
        }

        public override int GetHashCode()
        {
            // The "||" separator keeps the two numbers apart in the hashed string, so Ano 7 with
            // NumeroCertidao 42 hashes "7||42".
            return ((this.Ano + "||" + this.NumeroCertidao)).GetHashCode();
        }
    }
}
