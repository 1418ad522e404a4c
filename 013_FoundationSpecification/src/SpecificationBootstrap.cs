namespace Foundation.Specification {

	using System;
	using System.Collections.Generic;

	using Castle.Core.Internal;

	using Foundation.Bootstrap;

	using Foundation.Core.Execution;

	/// <summary>
	/// Módulo de inicialização da validação de regras do Foundation.
	/// </summary>
	public class SpecificationBootstrap : IBootstrapModule {
	
		#region IBootstrapModule Members	
		
		/// <summary>
		/// ID do módulo.
		/// </summary>
		public string Id {
            // Other modules refer to this module by this Id in their dependency lists.
            get { return "ValidationService"; }
        }


        /// <summary>
        /// Módulos do qual este módulo depende.
        /// </summary>
        public string[] DependencyModules {
            // ExecutionContext has to start first, because Start reads ApplicationContext.Current
            // and OperationContext.Current.
            get { return new string[] { "ExecutionContext" }; }
        }

		
		/// <summary>
		/// Inicializa o módulo de definição de regras e validações.
		/// As configurações de regras de validações da aplicação são descobertas através deste módulo.
		/// </summary>
		/// <param name="typeSources">Fontes de tipos fornecidas pelo BootStrap.</param>
		/// <param name="parameters">Parâmetros.</param>
		public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters) { 
			var moduleImplementations = Platform.LoadTypesOf<SpecificationModule>(typeSources);
			
			var specificationManager = new SpecificationFactory();
			
			// Attaching to the application context lets AttachToOperationContext find this factory
			// later through ApplicationContext.Current.
			specificationManager.Attach(ApplicationContext.Current);
			specificationManager.Attach(OperationContext.Current);
			
			// Each operation context created later gets the same factory through this handler.
			OperationContext.InitializingEvent.Add(AttachToOperationContext);

			// Modules are created only after the factory is attached, since their registrations go
			// through the current context.
			moduleImplementations.ForEach(moduleType => Platform.Create<SpecificationModule>(moduleType));
		}

		#endregion

		#region Private methods

		/// <summary>
		/// InvalidOperationException is swallowed, so a context with no current application leaves
		/// the new context without a factory rather than failing.
		/// </summary>
		private void AttachToOperationContext(ExtensibleContext context) {			
			try {
				var specificationManager = ApplicationContext.Current.Get<SpecificationFactory>();
				if (specificationManager != null)
					specificationManager.Attach(context);
			} catch (InvalidOperationException) { }
		}

		#endregion

	}
}
