/*
 * Base link of the column mapper chain. Each subclass handles the property kinds it recognises and
 * calls the base Map for the rest. The base Map hands the property to the next link or, at the end
 * of the chain, maps it as a plain column. MapProperty is the shared way to create a plain
 * property mapping, and it raises CreatedPropertyPart for each part it makes.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using Foundation.Core.Utilities;
using FluentNHibernate.Mapping;
using Foundation.Persistence.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ColumnTypeMapperChain<TEntity> : IColumnTypeMapper<TEntity>
    {
        private readonly IColumnTypeMapper<TEntity> _mapper;

        public ColumnTypeMapperSettings<TEntity> Settings { get; private set; }

        public event CreatedPropertyPart CreatedPropertyPart;

        public ColumnTypeMapperChain(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
        {
            Settings = settings;
            _mapper = mapper;
        }

        protected PropertyPart MapProperty<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression)
        {
            // The expression is recast to return object, the form ClassMap.Map takes. A nullable
            // property type then marks the column nullable.
            var propertyFunc = ExpressionUtility.ConvertPropertyResult<TEntity, TProperty, object>(propertyExpression);
            var propertyPart = Settings.ClassMap.Map(propertyFunc);
            var propertyInfo = propertyExpression.GetPropertyInfo();
            if (propertyInfo.PropertyType.IsNullable())
            {
                propertyPart.Nullable();
            }
            OnCreatedPropertyPart(propertyPart);
            return propertyPart;
        }

        private void OnCreatedPropertyPart(PropertyPart propertyPart)
        {
            if (CreatedPropertyPart != null)
            {
                CreatedPropertyPart(this, new PropertyEventArgs() {PropertyPart = propertyPart});
            }
        }

        public virtual void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            if (_mapper != null)
            {
                _mapper.Map(propertyExpression, options);
            }
            else
            {
                this.MapProperty(propertyExpression);
            }
        }

        protected bool IsEntity(Type type)
        {
            // Membership is by exact type, so a subclass of a listed type is not treated as an
            // entity.
            return Settings.OtherPersistentTypes.Contains(type);
        }
    }
}
