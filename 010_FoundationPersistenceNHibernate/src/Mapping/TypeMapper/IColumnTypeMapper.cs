/*
 * Maps an entity property, chosen by a lambda expression, to a column using field options.
 */
using System;
using System.Linq.Expressions;
using Foundation.Persistence.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    public interface IColumnTypeMapper<TEntity>
    {
        void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options);
    }
}
