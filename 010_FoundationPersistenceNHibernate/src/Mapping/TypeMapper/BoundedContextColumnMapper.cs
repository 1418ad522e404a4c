/*
 * Maps a property typed as an interface deriving from IBoundedContext as a many-to-one reference
 * to the concrete class resolved for that interface. Any other property goes on down the chain.
 * The reference column comes from ReferenceMapper, and the target class is then replaced by the
 * concrete type found by IsBoundedContext.
 */
using System;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Core;
using Foundation.Core.Utilities;
using Foundation.Metadata;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class BoundedContextColumnMapper<TEntity> : ColumnTypeMapperChain<TEntity>
    {
        private readonly ReferenceMapper<TEntity> _referenceMapper;

        public BoundedContextColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
            _referenceMapper = new ReferenceMapper<TEntity>();
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
                                            FieldOptions options)
        {
            PropertyInfo propertyInfo = propertyExpression.GetPropertyInfo();
            var isBoundedContext = IsBoundedContext(propertyInfo);
            if (isBoundedContext)
            {
                // The reference is added to the class map before the concrete type is looked up,
                // so when the lookup below fails the map already holds it.
                var reference = _referenceMapper.Map(propertyExpression, Settings.ClassMap);

                Type type;
                if (!(propertyInfo.PropertyType.IsBoundedContext(out type)))
                {
                    throw new InvalidOperationException(
                        string.Format("Não foi possível mapear a entidade {0}. " +
                                      "Não foi encontrado um tipo concreto para o BoundedContext {0}.",
                                      typeof (TEntity).Name));
                }
                reference.Class(type);
            }
            else
            {
                base.Map(propertyExpression,options);                
            }
        }

        /// <summary>
        /// Both tests must hold, so a concrete class implementing IBoundedContext is not taken here
        /// and is left to later links in the chain.
        /// </summary>
        private bool IsBoundedContext(PropertyInfo propertyInfo)
        {
            return propertyInfo.PropertyType.IsInterface &&
                   typeof (IBoundedContext).IsAssignableFrom(propertyInfo.PropertyType);
        }
    }
}
