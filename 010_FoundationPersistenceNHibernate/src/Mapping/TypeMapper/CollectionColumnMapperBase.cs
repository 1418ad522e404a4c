/*
 * Gives the collection mappers one shared test for whether a property type is a collection of
 * persistent entities.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.Properties;
using Foundation.Core.Utilities;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal abstract class CollectionColumnMapperBase<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        public CollectionColumnMapperBase(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        protected bool IsEntityCollection(Type type)
        {
            // Only generic types whose definition IsBindConsistent relates to IEnumerable<> count.
            // Non-generic types such as string return false, and callers pass them on.
            if (type.IsGenericType && ReflectionUtility.IsBindConsistent(typeof(IEnumerable<>), type.GetGenericTypeDefinition()))
            {
                var argument = type.GetGenericArguments()[0];
                var isEntity = IsEntity(argument);
                if (isEntity)
                {
                    return true;
                }
                else
                {
                    // A generic collection of a type missing from the persistent list throws
                    // instead of returning false, so it never reaches later mappers.
                    throw new InvalidOperationException(
                        string.Format("A coleção do tipo {0} é inválida, pois {1} não está declarado como entidade.", type, argument));
                }
            }
            return false;
        }
    }
}
