using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando uma Municipio no sistema.
    /// </summary>
    public class Municipio : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do Municipio.
        /// </summary>
        public virtual int Codigo { get; set; }
        /// <summary>
        /// Obtém ou define a unidade de federação refente ao Municipio.
        /// </summary>
        public virtual UnidadeFederacao UnidadeFederacao { get; set; }
        /// <summary>
        /// Obtém ou define o nome do Municipio.
        /// </summary>
        public virtual string Nome { get; set; }
        /// <summary>
        /// Obtém ou define o codigo do municipio de acordo com a equivalência do Tgalnovio de Justiça.
        /// </summary>
        public virtual int? CodigoTJ { get; set; }
    }
}
