using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Links a representative's person record to a party.
    /// </summary>
    public class RepresentanteParteProcesso : EntityBase
    {
        public virtual PessoaProcesso PessoaProcesso { get; set; }
        public virtual ParteProcesso ParteProcesso { get; set; }
    }
}
