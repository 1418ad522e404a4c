using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Representative of a person in a process, with a flag for preferred summons.
    /// </summary>
    public class RepresentanteProcesso : EntityBase
    {
        public virtual PessoaProcesso PessoaProcesso { get; set; }
        public virtual bool PreferencialParaIntimacao { get; set; }
    }
}
