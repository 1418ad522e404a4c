/*
 * Adds a many-to-one reference for a property to a class map, with its column named by convention.
 * It returns the part so callers can set lazy loading or the target class.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Persistence.Conventions;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ReferenceMapper<TEntity>
    {
        public ManyToOnePart<TProperty> Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
            ClassMap<TEntity> classMap)
        {
            var propertyInfo = propertyExpression.GetPropertyInfo();
            var columnName = NameConventionApplier.ApplyOnColumn(propertyInfo.Name, propertyInfo.PropertyType,
                typeof (TEntity).Name);
            return classMap.References(propertyExpression).Column(columnName);
        }
    }
}
