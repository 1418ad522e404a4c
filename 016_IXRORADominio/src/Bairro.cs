using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando um bairro no sistema.
    /// </summary>
    public class Bairro : EntityBase
    {
        /// <summary>
        /// Obtém ou define o código do município, que também atua como um identificador do mesmo município no sistema da Prefeitura.
        /// </summary>
        public virtual int CodigoMunicipio { get; set; }
        /// <summary>
        /// Obtém ou define o código do bairro, que funciona também como um identificador do bairro repassado pela Prefeitura.
        /// </summary>
        public virtual int CodigoBairro { get; set; }
        /// <summary>
        /// Obtém ou define o município que contém o bairro.
        /// </summary>
        public virtual Municipio Municipio { get; set; }
        /// <summary>
        /// Obtém ou define o nome do bairro.
        /// </summary>
        public virtual string Nome { get; set; }

        #region Sobrescrita de Métodos

        /// <summary>
        /// Compara se o código do município e bairro são iguais.
        /// </summary>
        /// <param name="obj">Parametro objeto que será comparado se é igual ou não.</param>
        /// <returns>True caso os códigos dos bairros sejam Iguais.</returns>
        public override bool Equals(object obj)
        {
            // Identity is the municipality code plus the neighbourhood code, not the base entity
            // id.
            if (obj == null)
            {
                return false;
            }
            Bairro x = obj as Bairro;
            // The cast to object forces a reference null check and avoids any overloaded ==
            // operator.
            if ((object)x == null)
            {
                return false;
            }
            if (this.CodigoMunicipio == x.CodigoMunicipio && this.CodigoBairro == x.CodigoBairro)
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
            // Uses the same two fields as Equals, so equal neighbourhoods hash alike.
            return (base.GetType().GetHashCode() * 397 ^ CodigoMunicipio.GetHashCode()) * 397 ^ CodigoBairro.GetHashCode();
        }

        #endregion Sobrescrita de Métodos
    }
}
