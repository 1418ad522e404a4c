using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando um segmento do Logradouro no sistema.
    /// </summary>
    public class PosicaoLogradouro : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do município.
        /// </summary>
        public virtual int CodigoMunicipio { get; set; }
        /// <summary>
        /// Obtém ou define o código do Logradouro.
        /// </summary>
        public virtual int CodigoLogradouro { get; set; }
        /// <summary>
        /// Obtém ou define o número do segmento.
        /// </summary>
        public virtual short NumeroSegmento { get; set; } //chave
        /// <summary>
        /// Obtém ou define o bairro.
        /// </summary>
        public virtual int CodigoBairro { get; set; }
        /// <summary>
        /// Obtém ou define o Logradouro.
        /// </summary>
        public virtual Logradouro Logradouro { get; set; }
        /// <summary>
        /// Obtém ou define o tipo do Logradouro.
        /// </summary>
        public virtual TipoLogradouro TipoLogradouro { get; set; }
        /// <summary>
        /// Obtém ou define o Bairro.
        /// </summary>
        public virtual Bairro Bairro { get; set; }
        /// <summary>
        /// Obtém ou define o CEP.
        /// </summary>
        public virtual int? CEP { get; set; }
        /// <summary>
        /// Obtém ou define a descrição do segmento.
        /// </summary>
        public virtual string DescricaoSegmento { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se o código de Municipio, Logradouro e Número do segmento são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os Logradouro sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // A street segment is identified by municipality, street and segment number together.
            if (obj == null)
            {
                return false;
            }
            PosicaoLogradouro x = obj as PosicaoLogradouro;
            if ((object)x == null)
            {
                return false;
            }
            if (this.CodigoMunicipio == x.CodigoMunicipio && this.CodigoLogradouro == x.CodigoLogradouro
                && this.NumeroSegmento == x.NumeroSegmento)
            {
                return true;
            }
            return false;

        }

        /// <summary>
        ///  Retorna o código hash da entidade com base na sua identidade.
        /// </summary>
        /// <returns>O código hash da entidade com base na sua identidade.</returns>
        public override int GetHashCode()
        {
            // Hash built from the three key fields, nested the same way as the two-field versions.
            return ((base.GetType().GetHashCode() * 397 ^ CodigoMunicipio.GetHashCode()) * 397 ^ CodigoLogradouro.GetHashCode()) * 397 ^ NumeroSegmento.GetHashCode();
        }

        #endregion Sobrescrita de Métodos
    }
}
