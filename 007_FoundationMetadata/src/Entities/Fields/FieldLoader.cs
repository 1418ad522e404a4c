/*
 * Builds each entity definition's Field list from the public properties of its entity type. For
 * each property, the first factory in the given order whose KnowsType accepts the type creates the
 * field. A field already in the list with the same name is merged into the new one and then
 * replaced by it. A property that no factory knows gets a TransientField and a logged warning
 * instead of an error.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Castle.Core.Logging;
using Foundation.Core;
using Foundation.Core.Logging;

namespace Foundation.Metadata.Entities.Fields
{
    class FieldLoader
    {   
        protected IEnumerable<FieldFactory> FieldFactories { get; private set; }
        
        public FieldLoader(IEnumerable<FieldFactory> fieldFactories)
        {
            FieldFactories = fieldFactories;
        }

        public void LoadFields(IDictionary<Type,EntityDefinition> definitions)
        {
            foreach (var RegisterEntry in definitions)
            {
                var entityType = RegisterEntry.Key;
                var currentEntity = RegisterEntry.Value;

                foreach (var property in entityType.GetProperties())
                {   
                    // The first factory that accepts the type wins, so a type known to two
                    // factories is built by the earlier one.
                    var factory = FindFactoryFor(property.PropertyType, definitions.Keys);
                    if (factory == null)
                    {
                        LoggingContext.For<FieldLoader>().WarnFormat(
                                @"Não foi possível encontrar o Factory de campo para o tipo {0}. Caso não seja possível adicionar o Field, os metadados não terão um campo para se associar.",
                                property.PropertyType.FullName);
                        currentEntity.Fields.Add(new TransientField(property.Name, property.PropertyType));
                        continue;
                    }

                    var field = factory.CreateByProperty(property, definitions);

                    // Names are matched with case-sensitive Equals. The new field is appended at
                    // the end, so a predefined field does not keep its place in the list.
                    var predefinedField = currentEntity.Fields.FirstOrDefault(predefinedField1 => field.Name.Equals(predefinedField1.Name));
                    if (predefinedField != null)
                    {
                        // The new field comes first and the predefined one second, so values flow
                        // from the predefined field onto the new one.
                        factory.Merge(field, predefinedField);
                        currentEntity.Fields.Remove(predefinedField);
                    }

                    currentEntity.Fields.Add(field);   
                }
            }
        }

        private FieldFactory FindFactoryFor(Type propertyType, IEnumerable<Type> entityTypes)
        {
            return FieldFactories.FirstOrDefault(factory => factory.KnowsType(propertyType, entityTypes));
        }
    }
}
