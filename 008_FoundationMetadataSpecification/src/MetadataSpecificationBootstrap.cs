/*
 * Creates a metadata specification factory and attaches it to the current application and
 * operation contexts. It then registers a handler that attaches the application's
 * SpecificationFactory to each operation context as it initializes. Finally it instantiates every
 * SpecificationModule type found in the type sources.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Core.Execution;
using Foundation.Specification;
using Foundation.Specification.Metadata;

namespace Foundation.Metadata.Specification
{
	public class MetadataSpecificationBootstrap : IBootstrapModule
	{
		public string Id
		{
			get { return "MetadataSpecificationBootstrap"; }
		}

		public string[] DependencyModules
		{
			get
			{
				return new[]
				{
					"ValidationService",
				};
			}
		}

		public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
		{
			var modules = Platform.LoadTypesOf<SpecificationModule>(typeSources).ToList();
			var metadataFactory = new MetadataSpecificationFactory();
			metadataFactory.Attach(Core.Execution.ApplicationContext.Current);
			metadataFactory.Attach(OperationContext.Current);

			OperationContext.InitializingEvent.Add(AttachToOperationContext);
			modules.ForEach(moduleType => Platform.Create<SpecificationModule>(moduleType));
		}

		private void AttachToOperationContext(ExtensibleContext context)
		{
			// An InvalidOperationException from the lookup is swallowed, so the context keeps
			// initializing without a factory attached.
			try
			{
				var factory = Core.Execution.ApplicationContext.Current.Get<SpecificationFactory>();
				if (factory != null)
					factory.Attach(context);
			}
			catch (InvalidOperationException)
			{
			}
		}
	}
}
