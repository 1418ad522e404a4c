/*
 * Builds the chain of column mappers for one entity and sends each property through it.
 * LoadMappers must run before Map. Handlers of CreatedPropertyPart must be attached before
 * LoadMappers, because each link copies only the handlers present at that moment.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ColumnTypeMapper<TEntity> : IColumnTypeMapper<TEntity>
    {
        private ColumnTypeMapperChain<TEntity> _columnMapper;
        private readonly ColumnTypeMapperSettings<TEntity> _columnTypeMapperSettings;

        public event CreatedPropertyPart CreatedPropertyPart;

        public ColumnTypeMapper(IEnumerable<Type> otherPersistentTypes, MappingConventions conventions, ClassMap<TEntity> classMap)
        {
            _columnTypeMapperSettings =
                new ColumnTypeMapperSettings<TEntity>(otherPersistentTypes, conventions, classMap);
        }

        public void LoadMappers()
        {
            // Each mapper gets the one created before it as its next link, and the last one
            // becomes the head. Properties are therefore tried in reverse order: bounded context,
            // id, date time, entity, one-to-many, many-to-many, extendable enum, custom type.
            // CustomTypeColumnMapper has no next link, so it maps whatever is left as a plain
            // property.
            AttachEventOnMapper(new CustomTypeColumnMapper<TEntity>(_columnTypeMapperSettings, null));
            AttachEventOnMapper(new ExtendableEnumColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new ManyToManyColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new OneToManyColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new EntityColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new DateTimeColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new IdColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
            AttachEventOnMapper(new BoundedContextColumnMapper<TEntity>(_columnTypeMapperSettings, _columnMapper));
        }

        public void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            _columnMapper.Map(propertyExpression, options);
        }

        private void AttachEventOnMapper(ColumnTypeMapperChain<TEntity> columnMapper)
        {
            columnMapper.CreatedPropertyPart += CreatedPropertyPart;

            _columnMapper = columnMapper;
        }
    }
}
