/*
 * Maps a property whose type is one of the other persistent types as a many-to-one reference, and
 * passes every other property on.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class EntityColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        private readonly ReferenceMapper<TEntity> _referenceMapper;

        public EntityColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
            _referenceMapper = new ReferenceMapper<TEntity>();
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
                                            FieldOptions options)
        {
            var propertyInfo = propertyExpression.GetPropertyInfo();
            // Example: with Customer in the persistent list, an Order.Customer property lands
            // here, while a property typed as a subclass of Customer does not.
            if (IsEntity(propertyInfo.PropertyType))
            {
                // The column name comes from ReferenceMapper. References stay lazily loaded unless
                // the field options turn lazy loading off.
                var reference = _referenceMapper.Map(propertyExpression, Settings.ClassMap);
                if (options.DisableLazyLoading)
                {
                    reference.Not.LazyLoad();
                }
            }
            else
            {
                base.Map(propertyExpression,options);
            }
        }

    }
}
