/*
 * Maps PetIntermediariaSAJ onto SAJ_PetIntermediaria, linking it to a DocumentoProcesso, an Envio
 * and a TipoDiversa, with a required status and protocol data.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class PetIntermediariaSAJMapeamento : CustomMap<PetIntermediariaSAJ>
    {
        public PetIntermediariaSAJMapeamento()
        {
            Table("SAJ_PetIntermediaria");
            Id(x => x.Codigo).GeneratedBy.Identity().Column("cdPetIntermediariaSAJ");
            
            // Composite reference: cdProcesso and nrSequenciaDoc must be in the same order as the
            // referenced entity's key columns.
            References(x => x.DocumentoProcesso).Columns("cdProcesso","nrSequenciaDoc");
            References(x => x.Envio).Column("cdEnvio");
            References(x => x.TipoDiversa).Column("cdTipoDiversa");

            Map(x => x.Status).Column("cdStatus").Not.Nullable();  
            Map(x => x.Protocolo).Column("dsProtocolo");
            Map(x => x.DataHoraProtocolo).Column("dtHoraProtocolo");
        }
    }
}
