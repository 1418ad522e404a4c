using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando uma Área dentro da entidade.
    /// </summary>
    public class Area : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código da área dentro da entidade.
        /// </summary>
        public virtual int Codigo { get; set; }
        /// <summary>
        /// Obtém ou define uma breve descrição da Área.
        /// </summary>
        public virtual string Descricao { get; set; }
        /// <summary>
        /// Obtém ou define a Competencia na qual esta área pertence.
        /// </summary>
        public virtual Competencia Competencia { get; set; }
    }
}
