/*
 * Envio counts what one batch carried: its code, the first and last process codes, the send date,
 * and the quantities of certificates, processes, QuantidadeDividaAvulsa and QuantidadeExecutados,
 * plus the DocumentosEmitidos flag.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class Envio : EntityBase
    {
        public virtual long CodigoEnvio { get; set; }
        public virtual int CodigoProcessoInicial { get; set; }
        public virtual int CodigoProcessoFinal { get; set; }
        public virtual DateTime DataEnvio { get; set; }
        public virtual int QuantidadeDividaAvulsa { get; set; }
        public virtual int QuantidadeCertidoes { get; set; }
        public virtual int QuantidadeProcessos { get; set; }
        public virtual int QuantidadeExecutados { get; set; }
        public virtual string DocumentosEmitidos { get; set; }

        /// <summary>
        /// Sets the defaults: zero for QuantidadeDividaAvulsa and QuantidadeExecutados, and "N" for
        /// DocumentosEmitidos.
        /// </summary>
        public Envio()
        {
            QuantidadeDividaAvulsa = 0;
            QuantidadeExecutados = 0;
            DocumentosEmitidos = "N";
        }

        /// <summary>
        /// Runs the parameterless constructor first, so DocumentosEmitidos starts as "N" and the
        /// two counts it does not take stay 0. The int codigoEnvio widens to the long CodigoEnvio.
        /// </summary>
        public Envio(int codigoEnvio, int codigoProcessoInicial, int codigoProcessoFinal, 
            DateTime dataEnvio, int quantidadeCertidoes, int quantidadeProcessos) : this()
        {
            CodigoEnvio = codigoEnvio;
            CodigoProcessoInicial = codigoProcessoInicial;
            CodigoProcessoFinal = codigoProcessoFinal;
            DataEnvio = dataEnvio;
            QuantidadeCertidoes = quantidadeCertidoes;
            QuantidadeProcessos = quantidadeProcessos;
        }

    }
}
