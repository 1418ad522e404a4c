using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando um Tipo de Logradouro no sistema.
    /// </summary>
    public class TipoLogradouro : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do Tipo de Logradouro.
        /// </summary>
        public virtual short Codigo { get; set; }
        /// <summary>
        /// Obtém ou define o nome do tipo do Logradouro.
        /// </summary>
        public virtual string Nome { get; set; }
        /// <summary>
        /// Obtém ou define o nome (abreviado) do tipo do Logradouro.
        /// </summary>
        public virtual string NomeAbreviado { get; set; }
        /// <summary>
        /// Obtém ou define o codigo do tipo de logradouro de acordo com a equivalência do Tgalnovio de Justiça.
        /// </summary>
        public virtual short? CodigoTipoLogradouroTJ { get; set; }
    }
}
