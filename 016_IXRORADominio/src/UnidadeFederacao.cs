namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando a Unidade da Região (ex. Estado) de um país no sistema.
    /// </summary>
    public class UnidadeFederacao
    {
        /// <summary>
        /// Obtém ou define a Sigla da Unidade de Federação. Ex. "RJ", "SP", "RS"...
        /// </summary>
        public virtual string Sigla { get; set; }
        /// <summary>
        /// Obtém ou define o nome da Unidade da Federação. Ex. Estado do Rio de Janeiro, Estado de São Paulo, Estado do Rio Grande do Sul...
        /// </summary>
        public virtual string Nome { get; set; }
    }
}
