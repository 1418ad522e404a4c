/*
 * Processo is the central persisted case record. It holds codes, distribution data, sucumbência
 * values and char flags, plus links to Orgao, Area, TipoAcao, Assunto, NivelSigilo and an origin
 * Processo. It does not override Equals, so comparison uses what EntityBase provides. Its two
 * methods build PDF file names from Codigo and CodigoEnvio.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class Processo : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual long? CodigoEnvio { get; set; }
        public virtual char NaturezaProcessso { get; set; }
        public virtual DateTime? DataDistribuicao { get; set; }
        public virtual string NumeroDistribuicao { get; set; }
        public virtual int? NumeroFolhas { get; set; }
        public virtual char SituacaoProcesso { get; set; }
        public virtual decimal SucumbenciaCalculado { get; set; }
        public virtual decimal SucumbenciaRecebido { get; set; }
        public virtual int? NumeroVolumes { get; set; }
        public virtual string Pasta { get; set; }
        public virtual int TipoProcedimento { get; set; }
        public virtual decimal ValorCausa { get; set; }
        public virtual int? Fase { get; set; }
        public virtual char RejeitadoTJ { get; set; }
        public virtual string Observacao { get; set; }
        /// <summary>
        /// Origem points to another Processo, so a chain of processes can be followed through it.
        /// </summary>
        public virtual Processo Origem { get; set; }
        public virtual int? NumeroRetornoTJ { get; set; }
        public virtual DateTime DataInclusao { get; set; }
        public virtual char RejeitadoGeracao { get; set; }
        public virtual int? CodigoJulgamento { get; set; }
        public virtual int? CodigoProcessoSP { get; set; }
        public virtual int? AnoExercicio { get; set; }
        public virtual byte? Prioridade { get; set; }
        public virtual Orgao Orgao { get; set; }
        public virtual int? CodigoVara { get; set; }
        public virtual Area Area { get; set; }
        public virtual TipoAcao TipoAcao { get; set; }
        public virtual Assunto Assunto { get; set; }
        public virtual NivelSigilo NivelSigilo { get; set; }

        public virtual string NomeArquivoPeticaoInicial()
        {
            // CodigoEnvio is nullable and string.Format writes null as empty text. Codigo 7 with
            // envio 15 gives "PetIni7_15.pdf"; with no envio it gives "PetIni7_.pdf".
            return string.Format("PetIni{0}_{1}.pdf", Codigo, CodigoEnvio);
        }

        public virtual string NomeArquivoCDA()
        {
            // Same scheme with the "CDA" prefix: Codigo 7 and envio 15 give "CDA7_15.pdf".
            return string.Format("CDA{0}_{1}.pdf", Codigo, CodigoEnvio);
        }

    }
}
