using System.Collections.Generic;
using Foundation.Bootstrap;
using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Módulo de bootstrapping da camada de repositório.
	/// </summary>
	public class UnitOfWorkBootstrap : IBootstrapModule
	{
		#region IBootstrapModule Members

		/// <summary>
		/// Gets the module unique identifier.
		/// </summary>
		/// <value>The module unique identifier.</value>
		public string Id
		{
			// The Repositories bootstrap already registers the unit-of-work factories, so this
			// module has nothing to start.
			get { return "UnitOfWork"; }
		}

		/// <summary>
		/// Módulos dos quais este módulo depende.
		/// </summary>
		/// <value>The dependency modules.</value>
		public string[] DependencyModules
		{
			get { return new[] { "Repositories" }; }
		}

		/// <summary>
		/// Starts the actions necessary for this bootstrapping module.
		/// </summary>
		/// <param name="typeSources">Fontes de tipos carregadas.</param>
		/// <param name="parameters">Unused.</param>
		public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
		{
		}

		#endregion
	}
}
