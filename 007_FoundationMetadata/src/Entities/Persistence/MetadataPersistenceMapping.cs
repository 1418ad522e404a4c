/*
 * Produces persistence mapping providers for every EntityDefinition in the in-memory repository
 * under one persistence model name. A definition without a custom mapping is mapped field by
 * field. Its cascade convention is translated, and a generic MapType is invoked by reflection for
 * its entity type. Each field gets options from its association settings and attributes from a
 * matching MetadataDefinition. The type mapping factory's providers are then unioned with the
 * custom mapping providers of the other definitions.
 */
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Foundation.Core.Utilities;
using Foundation.Metadata.Entities;
using Foundation.Metadata.Entities.Fields;
using Foundation.Persistence;
using Foundation.Persistence.Mapping;

namespace Foundation.Metadata.Entities.Persistence
{
    public class MetadataPersistenceMapping : IPersistenceMapping
    {
        private readonly string _persistenceModelName;
        private readonly ITypeMappingFactory _typeMapping;

        public MetadataPersistenceMapping(string persistenceModelName, ITypeMappingFactory typeMapping)
        {
            _typeMapping = typeMapping;
            _persistenceModelName = persistenceModelName;
        }

        public IEnumerable<IMappingProvider> Map()
        {
            // GetEntities is lazy; ToList runs the query once, and the list is then used three
            // times.
            List<EntityDefinition> structureCollection = GetEntities().ToList();
            // Lazy over the fixed list, so every mapper is given all entity types of this model.
            IEnumerable<System.Type> persistentTypes = structureCollection.Select(def => def.EntityType);

            // Translates each entity cascade mode to the mapping layer's mode. A value missing
            // from this table makes the indexer throw KeyNotFoundException.
            IDictionary<EntityConventions.CascadeMode, MappingConventions.CascadeMode> cascadeConvetions =
                new Dictionary<EntityConventions.CascadeMode, MappingConventions.CascadeMode>
                {
                    { EntityConventions.CascadeMode.All, MappingConventions.CascadeMode.All },
                    { EntityConventions.CascadeMode.SaveUpdate, MappingConventions.CascadeMode.SaveUpdate },
                    { EntityConventions.CascadeMode.Delete, MappingConventions.CascadeMode.Delete },
                    { EntityConventions.CascadeMode.None, MappingConventions.CascadeMode.None }
                };

            List<EntityDefinition> definitionsWithoutCustomMapping = structureCollection.Where(x => x.CustomMapping == null).ToList();
            foreach (EntityDefinition entityDefinition in definitionsWithoutCustomMapping)
            {
                var fieldConventions = new MappingConventions();
                // Without conventions, the default cascade of MappingConventions is kept.
                if (entityDefinition.PersistenceConventions != null)
                {
                    fieldConventions.Cascade = cascadeConvetions[entityDefinition.PersistenceConventions.Cascade];
                }

                try
                {
                    // The entity type is known only at run time, so MapType is looked up as a
                    // non-public instance method and closed over EntityType.
                    MethodInfo method = typeof(MetadataPersistenceMapping).GetMethod("MapType", BindingFlags.Instance | BindingFlags.NonPublic);
                    MethodInfo generic = method.MakeGenericMethod(entityDefinition.EntityType);
                    generic.Invoke(this, new object[] { entityDefinition, fieldConventions, persistentTypes });
                }
                catch (TargetInvocationException ex)
                {
                    // Invoke wraps any exception in TargetInvocationException; rethrowing the
                    // inner one gives callers the original exception type.
                    throw ex.InnerException;
                }
            }

            List<IMappingProvider> customMappingProviders =
                structureCollection.Where(x => x.CustomMapping != null).Select(x => x.CustomMapping.MappingProvider).ToList();

            // Union drops duplicates by default equality. The factory's providers come first,
            // followed by custom providers not already present.
            return _typeMapping.GetMappingProviders().Union(customMappingProviders).ToList();
        }

        private void MapType<TEntity>(EntityDefinition entityDefinition, MappingConventions fieldConventions, IEnumerable<System.Type> persistentTypes) where TEntity : class
        {
            // The mapper receives the conventions and the model's entity types. Each field is then
            // mapped by name, in the order of the Fields list.
            IPersistentTypeMapping<TEntity> typeMapping = _typeMapping.GetMapperFor<TEntity>(fieldConventions, persistentTypes);
            foreach (Field field in entityDefinition.Fields)
            {
                FieldOptions fieldOptions = CreateAndInitializeFieldOptions(field);
                IPersistentTypeFieldMapping propertyMapping = typeMapping.MapProperty(field.Name, fieldOptions);
                SetPropertyMappingAttributes(propertyMapping, field.Name, entityDefinition);
            }
        }

        private void SetPropertyMappingAttributes(IPersistentTypeFieldMapping propertyMapping, string fieldName, EntityDefinition entityDefinition)
        {
            // Only the first MetadataDefinition whose name matches ignoring case is applied. For
            // example, a definition for "id" applies to the field "ID".
            MetadataDefinition metadataDefinition = entityDefinition.MetadataDefinitions.FirstOrDefault(x => x.PropertyName.Equals(fieldName, System.StringComparison.OrdinalIgnoreCase));
            if (metadataDefinition != null)
            {
                // Each dictionary entry becomes one mapping attribute, with the key as its name.
                foreach (var keyValuePair in metadataDefinition.Definitions)
                {
                    propertyMapping.SetAttribute(keyValuePair.Key, keyValuePair.Value);
                }
            }
        }

        private FieldOptions CreateAndInitializeFieldOptions(Field field)
        {
            var fieldOptions = new FieldOptions();
            // Collection fields also pass this cast, since they are association fields. Any other
            // field gets default FieldOptions.
            var associtationField = field as AssociationField;
            if (associtationField != null)
            {
                fieldOptions.InversePropertyName = associtationField.TargetPropertyName;
                fieldOptions.DisableLazyLoading = associtationField.DisableLazyLoad;
            }

            return fieldOptions;
        }

        protected IEnumerable<EntityDefinition> GetEntities()
        {
            IRepository repository = RepositoryContext.GetInMemoryRepository();
            // The comparison is ordinal and case-sensitive. Definitions made without a schema
            // match only an empty model name, and a definition with a null model name never
            // matches.
            return repository.Query<EntityDefinition>().Where(d => _persistenceModelName.Equals(d.PersistenceModelName));
        }
    }
}
