/*
 * Integracao keeps a StatusIntegracao for each of three stages of a Processo. A null status means
 * none has been set for that stage.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class Integracao : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual Processo Processo { get; set; }
        public virtual StatusIntegracao? StatusPetInicial { get; set; }
        public virtual StatusIntegracao? StatusPetIntermediaria { get; set; }
        public virtual StatusIntegracao? StatusIntimacao { get; set; }
    }

}
