using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando o Logradouro no sistema.
    /// </summary>
    public class Logradouro : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do Municipio.
        /// </summary>
        public virtual int CodigoMunicipio { get; set; }
        /// <summary>
        /// Obtém ou define o código do Logradouro.
        /// </summary>
        public virtual int CodigoLogradouro { get; set; }  // chave
        /// <summary>
        /// Obtém ou define o Municipio identificado pelo código.
        /// </summary>
        public virtual Municipio Municipio { get; set; }
        /// <summary>
        /// Obtém ou define o nome do Logradouro.
        /// </summary>
        public virtual string Nome { get; set; }
        /// <summary>
        /// Obtém ou define o nome (abreviado) do Logradouro.
        /// </summary>
        public virtual string NomeAbreviado { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se o código do Municipio e Logradouro são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os Logradouro sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // Street identity is the municipality plus the street code. The same street code in
            // another municipality is a different street.
            if (obj == null)
            {
                return false;
            }
            Logradouro x = obj as Logradouro;
            if ((object)x == null)
            {
                return false;
            }
            return this.CodigoMunicipio == x.CodigoMunicipio && this.CodigoLogradouro == x.CodigoLogradouro;
        }

        /// <summary>
        ///  Retorna o código hash da entidade com base na sua identidade.
        /// </summary>
        /// <returns>O código hash da entidade com base na sua identidade.</returns>
        public override int GetHashCode()
        {
            // Hash built from the same key fields as Equals.
            return (base.GetType().GetHashCode() * 397 ^ CodigoMunicipio.GetHashCode()) * 397 ^ CodigoLogradouro.GetHashCode();
        }

        #endregion Sobrescrita de Métodos
    }
}
