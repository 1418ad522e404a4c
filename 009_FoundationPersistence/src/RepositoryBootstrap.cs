using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Módulo de bootstrapping da camada de repositório.
	/// </summary>
	public class RepositoryBootstrap : IBootstrapModule
	{
		/// <summary>
		/// Notifications with this kind are the only ones RepositoryNotificationCatcher reads.
		/// </summary>
		internal const string ContextNotificationKind = "repository";

		#region IBootstrapModule Members

		/// <summary>
		/// Gets the module unique identifier.
		/// </summary>
		/// <value>The module unique identifier.</value>
		public string Id
		{
			get { return "Repositories"; }
		}

        /// <summary>
        /// Módulos dos quais este módulo depende.
        /// </summary>
        /// <value>The dependency modules.</value>
		public string[] DependencyModules
		{
			// These module ids must have started before this module runs.
			get { return new[] { "ExecutionContext", "BusinessService" }; }
		}

		/// <summary>
		/// Starts the actions necessary for this bootstrapping module.
		/// </summary>
		/// <param name="typeSources">Fontes de tipos carregadas.</param>
		/// <param name="parameters">Unused.</param>
		public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
		{
			// Configura a aplicação.
			var configuration = new RepositoryConfiguration();
			// The configuration is stored on the application context, and UnitOfWorkFactory later
			// reads its schemas from there.
			configuration.Attach(ApplicationContext.Current);

			// Inicializa as informações da operação.
			OperationContext.InitializingEvent.Add(context => new RepositoryFactory(configuration.Schemas).Attach(context));
			// Reset makes the current operation context pick up the factory added just before it.
			OperationContext.Reset();

			// Fecha toda a configuração da aplicação, não permitindo mudanças.
			var platform = parameters.OfType<Platform>().FirstOrDefault();
			if(platform != null)
			{
				// The check is deferred until the platform has finished starting, so other modules
				// can still add schemas during bootstrap.
				platform.StartFinished += () => 
				{
					// Valida configuração.
					int qty = configuration.Schemas.Count(c => c.DefaultTransactional);
					// Exactly one schema must be the default transactional one; zero or two or
					// more fail startup.
					if(qty == 0 || qty > 1)
					{
						throw new ArgumentException(string.Format("A configuração dos repositórios precisa ter um schema padrão e tem {0} schemas padrão.", qty));
					}
					// Configura fechada.
					configuration.Freeze();
				};
			}

			// Prepara e inicia a Unit of Work.
			var unitOfWorkFactory = new UnitOfWorkFactory();
			// The factory is attached to both contexts now, and each later operation context gets
			// a new factory through the initializing event.
			unitOfWorkFactory.Attach(ApplicationContext.Current);
			unitOfWorkFactory.Attach(OperationContext.Current);
			OperationContext.InitializingEvent.Add(ctx => new UnitOfWorkFactory().Attach(ctx));
		}

		#endregion
	}
}
