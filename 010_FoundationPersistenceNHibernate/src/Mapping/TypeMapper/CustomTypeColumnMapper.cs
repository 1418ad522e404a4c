/*
 * Maps properties whose type UserTypeSelector knows, using the user type it picks for that type,
 * and passes the rest on.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;
using Foundation.Persistence.NHibernate.CustomDataTypes;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class CustomTypeColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        public CustomTypeColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            Type type = typeof(TProperty);
            if (UserTypeSelector.KnowsType(type))
            {
                var propertyPart = this.MapProperty(propertyExpression);
                propertyPart.CustomType(UserTypeSelector.CustomDataTypeByType(type));
            }
            else
            {
                // In the chain built by ColumnTypeMapper this is the last link and has no next
                // mapper, so this call maps the property as a plain column.
                base.Map(propertyExpression, options);
            }
        }
    }
}
