using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando um Assunto no sistema.
    /// </summary>
    public class Assunto : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do Assunto.
        /// </summary>
        public virtual int Codigo { get; set; }
        /// <summary>
        /// Obtém ou define uma breve descrição do Assunto.
        /// </summary>
        public virtual string Descricao { get; set; }
        /// <summary>
        /// Obtém ou define a Área do Assunto.
        /// </summary>
        public virtual Area Area { get; set; }
        /// <summary>
        /// Obtém ou define um tipo de ação quanto for do sistema Subsidio.
        /// </summary>
        public virtual TipoAcao TipoAcao { get; set; }
        /// <summary>
        /// Obtém ou define um assunto 'TNT' do sistema Subsidio.
        /// </summary>
        public virtual AssuntoSAJ AssuntoSAJ { get; set; }
    }
}
