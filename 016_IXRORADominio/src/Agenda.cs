using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Calendar entry owned by a person, optionally tied to a process.
    /// </summary>
    public class Agenda : EntityBase
    {
        #region Propriedades Gerenciadas

        /// <summary>
        /// Obtém ou define o código do compromisso.
        /// </summary>
        public virtual int Codigo { get; set; }
        /// <summary>
        /// Obtém ou define o tipo de compromisso. (Audiência, Acordo, Cálculo, Provisionamento, Anotação, Petição)
        /// </summary>
        public virtual TipoCompromisso TipoCompromisso { get; set; }
        /// <summary>
        /// Obtém ou define a data do compromisso.
        /// </summary>
        public virtual DateTime Data { get; set; }
        /// <summary>
        /// Obtém ou define uma breve descrição do compromisso.
        /// </summary>
        public virtual string Descricao { get; set; }
        /// <summary>
        /// Obtém ou define qual tipo da Agenda ("C" para Agenda Pessoal, "E" para Agenda de Escritório).
        /// </summary>
        public virtual string Tipo { get; set; }
        /// <summary>
        /// Obtém ou define o código do dono do compromisso.
        /// </summary>
        public virtual int CodigoPessoa { get; set; }
        /// <summary>
        /// Obtém ou define um Código de Processo associado ao Compromisso.
        /// </summary>
        public virtual int? CodigoProcesso { get; set; }
        /// <summary>
        /// Obtém ou define se o compromisso foi concluído.
        /// </summary>
        public virtual string Baixado { get; set; }
        /// <summary>
        /// Optional compromise code. Null when the entry has none.
        /// </summary>
        public virtual int? CodigoCompromisso { get; set; }

        #endregion Propriedades Gerenciadas
    }
}
