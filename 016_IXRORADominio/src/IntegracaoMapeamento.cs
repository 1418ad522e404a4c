/*
 * Maps Integracao onto SAJ_Integracao, holding a Processo link and three optional status values,
 * each stored through the StatusIntegracao custom type.
 */
using FluentNHibernate.Mapping;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;

namespace IXRORA.Dominio
{
    public class IntegracaoMapeamento : CustomMap<Integracao>
    {
        public IntegracaoMapeamento()
        {

            Table("SAJ_Integracao");
            Id(x => x.Codigo, "cdIntegracaoSAJ").GeneratedBy.Identity();

            // Nullable lets each status column hold null independently of the other two.
            Map(x => x.StatusPetInicial, "cdStatusPetIni").CustomType<StatusIntegracao>().Nullable();
            Map(x => x.StatusPetIntermediaria, "cdStatusPetInt").CustomType<StatusIntegracao>().Nullable();
            Map(x => x.StatusIntimacao, "cdStatusIntimacao").CustomType<StatusIntegracao>().Nullable();

            References(x => x.Processo, "cdProcesso");
        }
    }
}
