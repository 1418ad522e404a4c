/*
 * ParteProcesso adds two boolean flags and an integer RelacionamentoParte to the PessoaProcesso it
 * references.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class ParteProcesso : EntityBase
    {
        public virtual PessoaProcesso PessoaProcesso { get; set; }
        public virtual bool AssistenciaJudiciaria { get; set; }
        public virtual bool IntimacaoPendente { get; set; }
        public virtual int RelacionamentoParte { get; set; }
    }
}
