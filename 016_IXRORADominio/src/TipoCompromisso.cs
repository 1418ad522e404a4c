using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando o Tipo do Compromisso no sistema.
    /// </summary>
    public class TipoCompromisso : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do compromisso.
        /// </summary>
        public virtual short Codigo { get; set; }
        /// <summary>
        /// Obtém ou define o código do compromisso referente ao SIC (Sistema de Informações para Contratação e acompanhamento de Serviço ou Obra)
        /// </summary>
        public virtual short CodigoCompromisso { get; set; }
        /// <summary>
        /// Obtém ou define uma descrição do tipo de compromisso.
        /// </summary>
        public virtual string Descricao { get; set; }
    }
}
