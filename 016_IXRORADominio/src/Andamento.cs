using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando um Andamento no sistema.
    /// </summary>
    public class Andamento : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do processo associado.
        /// </summary>
        public virtual int CodigoProcesso { get; set; } //chave
        /// <summary>
        /// Obtém ou define o número da sequência do movimento.
        /// </summary>
        public virtual int NumeroSequencia { get; set; } //chave
        /// <summary>
        /// Obtém ou define o processo movimentado.
        /// </summary>
        public virtual Processo Processo { get; set; }
        /// <summary>
        /// Obtém ou define o código da fase movimentada no processo.
        /// </summary>
        public virtual int CodigoFase { get; set; }
        /// <summary>
        /// Obtém ou define a data do término da fase.
        /// </summary>
        public virtual DateTime? DataTermino { get; set; }
        /// <summary>
        /// Obtém ou define a data do início da fase.
        /// </summary>
        public virtual DateTime? DataInicio { get; set; }
        /// <summary>
        /// Obtém ou define o número do destino da remessa.
        /// </summary>
        public virtual string NumeroDestinoRemessa { get; set; }
        /// <summary>
        /// Obtém ou define a quantidade de prazo da fase.
        /// </summary>
        public virtual int? QuantidadePrazoFase { get; set; }
        /// <summary>
        /// Obtém ou define uma suscinta descrição do movimento em questão.
        /// </summary>
        public virtual string Descricao { get; set; }
        /// <summary>
        /// Obtém ou define o número do maço.
        /// </summary>
        public virtual int? NumeroMaco { get; set; }
        /// <summary>
        /// Obtém ou define o tipo do arquivamento. (Onde valores aceitos ("D" para Definitivo, "P" para Provisório) )
        /// </summary>
        public virtual string TipoArquivamento { get; set; }
        /// <summary>
        /// Obtém ou define uma observação do movimento se necessário.
        /// </summary>
        public virtual string Observacao { get; set; }
        /// <summary>
        /// Obtém ou define o setor da serventia.
        /// </summary>
        public virtual string SetorServentia { get; set; }
        /// <summary>
        /// Obtém ou define a data de publicacao no Diario Oficial.
        /// </summary>
        public virtual DateTime? DataPublicacao { get; set; }
        /// <summary>
        /// Obtém ou define o número da folha que foi publicado no Diario Oficial.
        /// </summary>
        public virtual decimal? NumeroFolhaDiarioOficial { get; set; }
        /// <summary>
        /// Obtém ou define a data quanto o ato do juiz.
        /// </summary>
        public virtual DateTime? DataAtoJuiz { get; set; }
        /// <summary>
        /// Obtém ou define o tipo de ato.
        /// </summary>
        public virtual TipoAto TipoAto { get; set; }
        /// <summary>
        /// Obtém ou define a última data de movimento.
        /// </summary>
        public virtual DateTime DataUltimoMovimento { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se o código de processo e número de sequência são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os Códigos de Processos e Números de Sequência sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // A progress entry is identified by the process code and its sequence number within
            // the process.
            if (obj == null)
            {
                return false;
            }
            Andamento x = obj as Andamento;
            if ((object)x == null)
            {
                return false;
            }
            return CodigoProcesso == x.CodigoProcesso && NumeroSequencia == x.NumeroSequencia;
        }

        /// <summary>
        ///  Retorna o código hash da entidade com base na sua identidade.
        /// </summary>
        /// <returns>O código hash da entidade com base na sua identidade.</returns>
        public override int GetHashCode()
        {
            // Hash from the same two key fields, so sets of entries match Equals.
            return (base.GetType().GetHashCode() * 397 ^ CodigoProcesso.GetHashCode()) * 397 ^ NumeroSequencia.GetHashCode();
        }

        #endregion Sobrescrita de Métodos
    }
}
