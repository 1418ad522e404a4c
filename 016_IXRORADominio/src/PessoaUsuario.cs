using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Links a person code to a user code, with no navigation properties.
    /// </summary>
    public class PessoaUsuario : EntityBase
    {
        /// <summary>
        ///  Obtém ou define o código da pessoa.
        /// </summary>
        public virtual int CodigoPessoa { get; set; }
        /// <summary>
        ///  Obtém ou define o código do usuário.
        /// </summary>
        public virtual int CodigoUsuario { get; set; }
    }
}
