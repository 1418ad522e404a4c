/*
 * Defines how a reflected property becomes a Field, plus a factory for properties that refer to
 * other entity types. KnowsType decides whether a factory handles a type. CreateByProperty builds
 * the field, and the base version throws for any type an override did not handle. Merge copies
 * settings from a field defined earlier onto the newly built one. AssociationsFieldFactory unwraps
 * IEnumerable<T> to T, so both single references and collections of registered entities become
 * AssociationField or CollectionField.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Foundation.Core.Utilities;
using Foundation.Core;

namespace Foundation.Metadata.Entities.Fields
{
    public abstract class FieldFactory
    {
        public abstract Boolean KnowsType(Type fieldType, IEnumerable<Type> entities);

        public virtual Field CreateByProperty(PropertyInfo propertyInfo, IDictionary<Type, EntityDefinition> definitionRegister)
        {
            Contract.Requires<ArgumentNullException>(propertyInfo != null);

            // Fallback that overrides call when none of their own cases match, so an unknown
            // property type ends in an InvalidOperationException naming the type, the declaring
            // class and the property.
            throw new InvalidOperationException(String.Format(
                 "Foi informada uma propriedade de classe cujo tipo não é conhecido, logo não foi possível instanciar um campo (Field). " +
                 "Tipo desconhecido: \"{0}\", Classe: \"{1}\", Propriedade: \"{2}\".", propertyInfo.PropertyType, propertyInfo.DeclaringType, propertyInfo.Name));
        }

        /// <summary>
        /// The default does nothing, so with a factory that does not override it, FieldLoader drops
        /// the predefined field's settings when it replaces that field.
        /// </summary>
        public virtual void Merge(Field field, Field mergeField)
        {
        }
    }

    class AssociationsFieldFactory : FieldFactory
    {
        public override bool KnowsType(Type fieldType, IEnumerable<Type> entities)
        {
            bool isCollection;
            var innerType = CheckCollection(fieldType, out isCollection);

            // A collection is judged by its element type, so List<Order> is known when Order is
            // registered. String implements IEnumerable<char>, so a string property checks char,
            // which is not an entity, and is rejected here.
            return entities.Contains(innerType);
        }

        public override Field CreateByProperty(PropertyInfo propertyInfo, IDictionary<Type, EntityDefinition> definitionRegister)
        {
            Contract.Requires<ArgumentNullException>(propertyInfo != null);

            if (!KnowsType(propertyInfo.PropertyType, definitionRegister.Keys))
            {
                throw new ArgumentException(String.Format(
                                                "O tipo do campo \"{0}\" não pode ser manipulado por esta fábrica.", propertyInfo.PropertyType));
            }

            bool isCollection;
            var fieldType = CheckCollection(propertyInfo.PropertyType, out isCollection);
            // Repeats the register lookup; a match gives CollectionField when the property was a
            // collection and AssociationField otherwise.
            if (fieldType != null && definitionRegister.ContainsKey(fieldType))
            {
                var target = definitionRegister[fieldType];

                if (isCollection)
                {
                    return new CollectionField(target, propertyInfo.Name);
                }
                return new AssociationField(target, propertyInfo.Name);
            }

            return base.CreateByProperty(propertyInfo, definitionRegister);
        }

        public override void Merge(Field field, Field mergeField)
        {
            var af = field as AssociationField;
            var maf = mergeField as AssociationField;

            // Settings are copied only when both fields are associations, and the predefined
            // field's values overwrite those of the field built from reflection.
            if (af != null && maf != null)
            {
                af.TargetPropertyName = maf.TargetPropertyName;
                af.DisableLazyLoad = maf.DisableLazyLoad;
            }
        }

        /// <summary>
        /// Returns T and sets isCollection to true when fieldType is IEnumerable&lt;T&gt; itself or
        /// implements it; otherwise it returns fieldType unchanged with false.
        /// </summary>
        private Type CheckCollection(Type fieldType, out bool isCollection)
        {
            Type collectionType;
            if (fieldType.IsGenericType && fieldType.GetGenericTypeDefinition() == typeof(IEnumerable<>))
            {
                collectionType = fieldType;
            }
            else
            {
                // For example, List<Order> is not IEnumerable<> itself but implements
                // IEnumerable<Order>, so Order is returned. If a type implements several
                // IEnumerable<> interfaces, the first one reflection lists is used.
                collectionType = fieldType.GetInterfaces().FirstOrDefault(x =>
                                            x.IsGenericType &&
                                            x.GetGenericTypeDefinition() == typeof(IEnumerable<>));
            }

            if (collectionType != null)
            {
                isCollection = true;
                return collectionType.GetGenericArguments()[0];
            }

            isCollection = false;
            return fieldType;
        }
    }
}
