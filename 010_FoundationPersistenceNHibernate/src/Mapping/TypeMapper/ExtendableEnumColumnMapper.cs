/*
 * Stores extendable enum properties through a generic user type closed over the property's own
 * type, and passes other properties on.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;
using Foundation.Persistence.NHibernate.CustomDataTypes;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ExtendableEnumColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        public ExtendableEnumColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            var type = typeof (TProperty);
            if (type.IsExtendableEnum())
            {
                // The generic argument is known only at run time, so the user type is built by
                // reflection. For a property of type Status the result is
                // ExtendableEnumUserType<Status>.
                var extendableEnumType = typeof (ExtendableEnumUserType<>).MakeGenericType(type);
                var propertyPart = this.MapProperty(propertyExpression);
                propertyPart.CustomType(extendableEnumType);
            }
            else
            {
                base.Map(propertyExpression,options);
            }
        }
    }
}
