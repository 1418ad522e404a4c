using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando a pessoa ligada ao endereco em questão.
    /// </summary>
    public class Endereco : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código que identifica uma pessoa no sistema.
        /// </summary>
        public virtual int CodigoPessoa { get; set; }
        /// <summary>
        /// Obtém ou define o tipo de endereço, onde o mesmo aceita os valores "C" de Comercial, "F" de Fiscal, "O" de Outros ou "R" de Residência.
        /// </summary>
        public virtual string TipoEndereco { get; set; }
        /// <summary>
        /// Obtém ou define o código do município. Valor este que também funciona como um identificador na Prefeitura.
        /// </summary>
        public virtual int CodigoMunicipio { get; set; }
        /// <summary>
        /// Obtém ou define o local extra do endereco.
        /// </summary>
        public virtual string LocalExtra { get; set; }
        /// <summary>
        /// Obtém ou define o complemento que o endereco possa ter. Ex. BL "A".
        /// </summary>
        public virtual string Complemento { get; set; }
        /// <summary>
        /// Obtém ou define o número do imóvel.
        /// </summary>
        public virtual string NumeroImovel { get; set; }
        /// <summary>
        /// Obtém ou define um número Fone de identificação do endereco.
        /// </summary>
        public virtual string TelefoneResidencial { get; set; }
        /// <summary>
        /// Obtém ou define um número Celular de identificação do endereco.
        /// </summary>
        public virtual string TelefoneCelular { get; set; }
        /// <summary>
        /// Obtém ou define um número Fone de identificação do endereco.
        /// </summary> 
        public virtual string TelefoneComercial { get; set; }
        /// <summary>
        /// Obtém ou define um número Fax de identificação do endereco.
        /// </summary>
        public virtual string Fax { get; set; }
        /// <summary>
        /// Obtém ou define o e-mail que o endereco possa ter.
        /// </summary>
        public virtual string Email { get; set; }
        /// <summary>
        /// Obtém ou define o bairro.
        /// </summary>
        public virtual string Bairro { get; set; }
        /// <summary>
        /// Obtém ou define o nome do logradouro.
        /// </summary>
        public virtual string NomeLogradouro { get; set; }
        /// <summary>
        /// Obtém ou define o CEP. Maior que 0 e menor que 99.999.999
        /// </summary>
        public virtual int? CEP { get; set; }
        /// <summary>
        /// Obtém ou define o código do logradouro.
        /// </summary>
        public virtual int? CodigoLogradouro { get; set; }
        /// <summary>
        /// Obtém ou define o número do segmento.
        /// </summary>
        public virtual short? NumeroSegmento { get; set; }
        /// <summary>
        /// Obtém ou define a referência à Pessoa que possui esse endereço.
        /// </summary>
        public virtual Pessoa Pessoa { get; set; }
        /// <summary>
        /// Obtém ou define a referência ao Município relativo ao endereço.
        /// </summary>
        public virtual Municipio Municipio { get; set; }
        /// <summary>
        /// Obtém ou define a referência ao Logradouro relativo ao endereço.
        /// </summary>
        public virtual Logradouro Logradouro { get; set; }
        /// <summary>
        /// Obtém ou define a referência ao trecho do Logradouro relativo ao endereço.
        /// </summary>
        public virtual PosicaoLogradouro PosicaoLogradouro { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se o código da Pessoa e o tipo de Endereço são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os códigos das pessoas e os tipos de endereço sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // An address is identified by the owning person and the address type, so each person
            // has at most one address of each type.
            if (obj == null)
            {
                return false;
            }
            Endereco x = obj as Endereco;
            if ((object)x == null)
            {
                return false;
            }
            // String equality is case sensitive: "c" and "C" are different types.
            return this.CodigoPessoa == x.CodigoPessoa && this.TipoEndereco == x.TipoEndereco;
        }

        /// <summary>
        ///  Retorna o código hash da entidade com base na sua identidade.
        /// </summary>
        /// <returns>O código hash da entidade com base na sua identidade.</returns>
        public override int GetHashCode()
        {
            // Throws if TipoEndereco is null. Set the type before putting the address into a
            // hashed collection.
            return (base.GetType().GetHashCode() * 397 ^ CodigoPessoa.GetHashCode()) * 397 ^ TipoEndereco.GetHashCode();
        }

        #endregion Sobrescrita de Métodos
    }
}
