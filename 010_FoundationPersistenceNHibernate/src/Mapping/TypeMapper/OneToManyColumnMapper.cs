/*
 * Maps a collection of persistent entities as an inverse one-to-many set when the child type holds
 * a back-reference to the parent. The back-reference is the child property named by
 * InversePropertyName whose type passes IsOfType for the parent. Without one, the collection goes
 * to the next link, and key column, lazy loading and cascade are left to that link.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Core.Properties;
using Foundation.Core.Utilities;
using Foundation.Persistence.Conventions;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class OneToManyColumnMapper<TEntity> : CollectionColumnMapperBase<TEntity>
    {
        public OneToManyColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
                                            FieldOptions options)
        {
            var type = typeof (TProperty);
            // IsEntityCollection throws for a generic collection of non-entities, so only entity
            // collections and non-collections get past this test.
            if (IsEntityCollection(type))
            {
                var collectionType = type.GetGenericArguments()[0];
                var properties = collectionType.GetProperties();

                var inverseProperty =
                    properties.FirstOrDefault(
                        prop => prop.Name == options.InversePropertyName && prop.PropertyType.IsOfType<TEntity>());

                if (inverseProperty != null)
                {
                    MethodInfo method = typeof (OneToManyColumnMapper<TEntity>).GetMethod("OneToMany", BindingFlags.NonPublic | BindingFlags.Instance).
                        MakeGenericMethod(new[] {typeof (TProperty), collectionType});
                    // The child type is known only at run time, so the private generic OneToMany
                    // is found by name and invoked. Renaming it breaks the lookup, and its
                    // exceptions arrive wrapped in TargetInvocationException.
                    method.Invoke(this, new object[] {propertyExpression, options});
                    return;
                }
            }
            base.Map(propertyExpression, options);
        }
          
        private void OneToMany<TProperty, TChildPropertyType>(Expression<Func<TEntity, TProperty>> propertyExpression,
                                                              FieldOptions options)
        {
            var property = ExpressionUtility.ConvertPropertyResult<TEntity, TProperty, IEnumerable<TChildPropertyType>>(propertyExpression);
            // The foreign key column on the child table is named by NameConventionApplier from the
            // back-reference name, the parent type and the child type name.
            var keyColumn = NameConventionApplier.ApplyOnColumn(options.InversePropertyName, typeof (TEntity),
                                                                typeof (TChildPropertyType).Name);
            // Inverse leaves the child's back-reference in charge of the foreign key, and AsSet
            // maps the collection as a set.
            var oneToManyPart = Settings.ClassMap.HasMany(property)
                .KeyColumn(keyColumn)
                .Inverse().AsSet();

            if (options.DisableLazyLoading)
            {
                oneToManyPart.Not.LazyLoad();
            }

            MapPropertyCascade(oneToManyPart);
        }

        private void MapPropertyCascade<TChildEntityType>(OneToManyPart<TChildEntityType> oneToManyPart)
        {
            var mapping = Settings.Conventions;
            // Unlike the many-to-many mapper, all four cascade modes are applied here, including
            // None and Delete.
            if (mapping.Cascade == MappingConventions.CascadeMode.None)
            {
                oneToManyPart.Cascade.None();
            }
            if (mapping.Cascade == MappingConventions.CascadeMode.All)
            {
                oneToManyPart.Cascade.All();
            }
            if (mapping.Cascade == MappingConventions.CascadeMode.SaveUpdate)
            {
                oneToManyPart.Cascade.SaveUpdate();
            }
            if (mapping.Cascade == MappingConventions.CascadeMode.Delete)
            {
                oneToManyPart.Cascade.Delete();
            }

        }
    }
}
