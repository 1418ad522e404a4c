/*
 * DocumentoProcesso holds one document of a Processo: its file bytes, page range, type, secrecy
 * level and recording date, plus an optional link to a PetIntermediariaSAJ. Its identity is
 * CodigoProcesso with NumeroSequencia. That pair names the intermediate petition file and drives
 * Equals and GetHashCode; the Processo reference does not.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class DocumentoProcesso : EntityBase
    {
        public virtual int CodigoProcesso { get; set; }
        public virtual int NumeroSequencia { get; set; }
        public virtual Processo Processo { get; set; }
        public virtual PetIntermediariaSAJ PetIntermediaria { get; set; }
        /// <summary>
        /// TipoArquivo and both page numbers are nullable, so null means no value was recorded.
        /// </summary>
        public virtual int? TipoArquivo { get; set; }
        public virtual byte[] Arquivo { get; set; }
        public virtual string Descricao { get; set; }
        public virtual int? NumeroPaginaInicial { get; set; }
        public virtual int? NumeroPaginaFinal { get; set; }
        public virtual DateTime DataGravacao { get; set; }
        public virtual TipoDocumento TipoDocumento { get; set; }
        public virtual TipoDocumentoSAJ TipoDocumentoSAJ { get; set; }
        public virtual NivelSigilo NivelSigilo { get; set; }
        /// <summary>
        /// Not mapped: the DocumentoProcesso table holds no folder (018's ObterPelaPasta reads it).
        /// </summary>
        public virtual string Pasta { get; set; }

        public virtual string NomeArquivoPeticaoIntermediaria()
        {
            // CodigoProcesso 10 and NumeroSequencia 3 give "PetInter10_3.pdf".
            return string.Format("PetInter{0}_{1}.pdf", CodigoProcesso, NumeroSequencia);
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // The as cast turns any argument that is not a DocumentoProcesso into null, and the
            // next check rejects it.
            DocumentoProcesso documentoProcesso = obj as DocumentoProcesso;

            if (documentoProcesso == null) return false;
            if (CodigoProcesso == documentoProcesso.CodigoProcesso &&
                NumeroSequencia == documentoProcesso.NumeroSequencia) return true;
            return false;
        }

        public override int GetHashCode()
        {
            // Each step multiplies by 397 before XOR-ing in the next field, so swapping the two
            // codes changes the hash.
            int hashCode = GetType().GetHashCode();
            hashCode = (hashCode*397) ^ CodigoProcesso.GetHashCode();
            hashCode = (hashCode * 397) ^ NumeroSequencia.GetHashCode();
            return hashCode;
        }
    }
}
