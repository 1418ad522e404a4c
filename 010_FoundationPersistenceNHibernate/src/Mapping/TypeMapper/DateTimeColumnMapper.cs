/*
 * Maps properties whose type IsDateTime accepts through DateTimeUserType and passes all others on.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;
using Foundation.Persistence.NHibernate.CustomDataTypes;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class DateTimeColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        public DateTimeColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            if (typeof(TProperty).IsDateTime())
            {
                // MapProperty already adds the column, marks it nullable when the type is nullable
                // and raises CreatedPropertyPart. Only the user type is added here, and field
                // options are not consulted.
                var propertyPart = this.MapProperty(propertyExpression);
                propertyPart.CustomType<DateTimeUserType>();
            }
            else
            {
                base.Map(propertyExpression,options);
            }
        }
    }
}
