/*
 * Maps the entity's identifier property as the primary key, in a column named PKID with a native
 * generator, and passes other properties on.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class IdColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        private readonly string _primaryKeyColumnName;

        public IdColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
            // The identifier's name is read once from EntityBase's ID property, so renaming that
            // property changes which property is taken as the key.
            _primaryKeyColumnName = Utility.ToEntity<EntityBase>().GetProperty(e => e.ID).Name;
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
            FieldOptions options)
        {

            // Names match without regard to case, so a property spelled Id or id is also taken as
            // the key.
            if (_primaryKeyColumnName.Equals(propertyExpression.GetPropertyName(), StringComparison.OrdinalIgnoreCase))
            {
                Expression<Func<TEntity, object>> property = propertyExpression.ConvertPropertyResult<TEntity, TProperty, object>();
                Settings.ClassMap.Id(property).Column("PKID").GeneratedBy.Native();
            }
            else
            {
                base.Map(propertyExpression, options);
            }
        }

        
    }
}
