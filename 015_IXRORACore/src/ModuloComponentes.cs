/*
 * Binds each business service interface to its implementing class. The bindings are declared in
 * the LoadBusinessComponents override of BusinessModule.
 */
using IXRORA.Negocio;
using Foundation.Services;

namespace IXRORA.Core
{
    public class ModuloComponentes : BusinessModule
    {
        public override void LoadBusinessComponents()
        {
            Bind<IAutenticacaoServico>().ToClass<AutenticacaoServico>();
            Bind<ICarregarDadosServico>().ToClass<CarregarDadosServico>();            
            Bind<IInconsistenciaIntegracaoServico>().ToClass<InconsistenciaIntegracaoServico>();
            Bind<IPeticionamentoServico>().ToClass<PeticionamentoServico>();
            Bind<IPeticionamentoTJEServico>().ToClass<PeticionamentoTJEServico>();
            Bind<IPeticionamentoSAJServico>().ToClass<PeticionamentoSAJServico>();
            Bind<IPeticionamentoIntermediarioServico>().ToClass<PeticionamentoIntermediarioServico>();
            Bind<IIntimacaoServico>().ToClass<IntimacaoServico>();
        }
    }
}
