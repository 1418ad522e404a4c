/*
 * For each entity in the metadata context, looks up its specification container and reads the
 * metadata registered for the "Any" action. Each property's rule metadata is turned into date-time
 * precision, decimal precision and column size definitions. Those that exist are appended to the
 * entity definition's MetadataDefinitions.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Metadata.Entities;
using Foundation.Specification;
using Foundation.Specification.Metadata;
using Foundation.Specification.Interfaces;

namespace Foundation.Metadata.Specification
{
	public class MetadataDefinitionBootstrap : IBootstrapModule
	{
		public string Id
		{
			get { return "MetadataDefinitions"; }
		}

		public string[] DependencyModules
		{
			get
			{
				return new[]
				{
					"ValidationService",
					"MetadataPersistence",
				};
			}
		}

		public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
		{
			var entityDefinitions = MetadataContext.Entities;

			var method = typeof(SpecificationContext).GetMethod("GetSpecificationFor");
			foreach (var entityDefinition in entityDefinitions)
			{
				// The entity type is only known at run time, so the generic method is closed over
				// it by reflection and invoked as static. The result is dynamic so GetMetadata can
				// be called without naming the container's generic type.
				dynamic internalSpecificationContainer = method.MakeGenericMethod(entityDefinition.EntityType).Invoke(null, null);

				if (internalSpecificationContainer != null)
				{
					SpecificationMetadata specificationMetadata = internalSpecificationContainer.GetMetadata("Any");

					DefineMetadata(specificationMetadata, entityDefinition);
				}
			}
		}

		private void DefineMetadata(SpecificationMetadata metadata, EntityDefinition entityDefinition)
		{
			foreach (var propertyMetadata in metadata.PropertyMetadata)
			{
				// ToList evaluates all three factory calls before any definition is added, and any
				// of them may yield null.
				foreach (var metadataDefinition in GetMetadataDefinitionByProperty(propertyMetadata).ToList())
					DefineSingleMetadataDefinition(entityDefinition, metadataDefinition);
			}
		}

		private void DefineSingleMetadataDefinition(EntityDefinition entityDefinition, MetadataDefinition metadataDefinition)
		{
			// Null means the property had no provider of that kind, so nothing is added for it.
			if (metadataDefinition != null)
				entityDefinition.MetadataDefinitions.Add(metadataDefinition);
		}

		private IEnumerable<MetadataDefinition> GetMetadataDefinitionByProperty(PropertySpecificationMetadata propertyMetadata)
		{
			yield return MetadataProviderFactory.GetDateTimePrecisionDefinition(propertyMetadata.PropertyName, propertyMetadata.MetadataTree);
			yield return MetadataProviderFactory.GetDecimalPrecisionDefinition(propertyMetadata.PropertyName, propertyMetadata.MetadataTree);
			yield return MetadataProviderFactory.GetColumnSizeDefinitions(propertyMetadata.PropertyName, propertyMetadata.MetadataTree);
		}
	}
}
