/*
 * PetIntermediariaSAJ links one DocumentoProcesso to an Envio and a TipoDiversa, with a numeric
 * status, a protocol string and an optional protocol time. TipoDiversa is a code-and-description
 * lookup.
 */
using System;
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class PetIntermediariaSAJ : EntityBase
    {
        public virtual long Codigo { get; set; }
        public virtual DocumentoProcesso DocumentoProcesso { get; set; }
        public virtual Envio Envio { get; set; }
        public virtual TipoDiversa TipoDiversa { get; set; }
        public virtual short Status { get; set; }
        public virtual string Protocolo { get; set; }
        public virtual DateTime? DataHoraProtocolo { get; set; }
    }

    public class TipoDiversa : EntityBase
    {
        public virtual int Codigo { get; set; }
        public virtual string Descricao { get; set; }
    }

}
