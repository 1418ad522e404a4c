/*
 * Maps a collection of persistent entities as a many-to-many relation through a join table whose
 * key columns are named after the parent and child types. In the chain built by ColumnTypeMapper,
 * it only sees entity collections that OneToManyColumnMapper passed on because the child had no
 * matching back-reference. Lazy loading, cascade and the inverse side come from the field options
 * and conventions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Core.Properties;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class ManyToManyColumnMapper<TEntity> : CollectionColumnMapperBase<TEntity>
    {
        public ManyToManyColumnMapper(ColumnTypeMapperSettings<TEntity> settings, IColumnTypeMapper<TEntity> mapper)
            : base(settings, mapper)
        {
        }

        public override void Map<TProperty>(Expression<Func<TEntity, TProperty>> propertyExpression,
                                            FieldOptions options)
        {
            Type type = typeof (TProperty);
            if (IsEntityCollection(type))
            {

                Type collectionType = type.GetGenericArguments()[0];
                // The child type is known only at run time, so the private generic ManyToMany is
                // found by name and closed over it. Renaming that method breaks this lookup, and
                // exceptions thrown inside it reach callers wrapped in TargetInvocationException.
                MethodInfo method = typeof (ManyToManyColumnMapper<TEntity>).GetMethod("ManyToMany", BindingFlags.NonPublic | BindingFlags.Instance).
                    MakeGenericMethod(new[] {typeof (TProperty), collectionType});
                method.Invoke(this, new object[] {propertyExpression, options});

            }
            else
            {
                base.Map(propertyExpression,options);
            }
        }

        private void ManyToMany<TProperty, TChildPropertyType>(
            Expression<Func<TEntity, TProperty>> propertyExpression, FieldOptions options)
        {
            var manyToManyFunc = ExpressionUtility.ConvertPropertyResult<TEntity, TProperty, IEnumerable<TChildPropertyType>>(propertyExpression);
            var parentTypeName = typeof (TEntity);
            // Example: for User with a collection of Role, the join columns are User_PKID and
            // Role_PKID.
            var manyToManyPart = Settings.ClassMap.HasManyToMany(manyToManyFunc)
                .ParentKeyColumn(string.Format("{0}_PKID", parentTypeName.Name))
                .ChildKeyColumn(string.Format("{0}_PKID", typeof (TChildPropertyType).Name));

            if (options.DisableLazyLoading)
            {
                manyToManyPart.Not.LazyLoad();
            }

            MapPropertyCascade(manyToManyPart);

            // This side becomes inverse when the child has a property named by InversePropertyName
            // whose type can be used as an IEnumerable of the parent type.
            var collectionType = typeof (IEnumerable<>).MakeGenericType(parentTypeName);
            var inverseProperty =
                typeof (TChildPropertyType).GetProperties().FirstOrDefault(
                    prop => prop.Name == options.InversePropertyName && collectionType.IsAssignableFrom(prop.PropertyType));

            if (inverseProperty != null)
            {
                manyToManyPart.Inverse();
            }
        }

        private void MapPropertyCascade<TChildEntityType>(ManyToManyPart<TChildEntityType> manyToManyPart)
        {

            // Only All and SaveUpdate set a cascade here; any other mode leaves cascade unset on
            // this relation.
            if (Settings.Conventions.Cascade == MappingConventions.CascadeMode.All)
            {
                manyToManyPart.Cascade.All();
            }

            if (Settings.Conventions.Cascade == MappingConventions.CascadeMode.SaveUpdate)
            {
                manyToManyPart.Cascade.SaveUpdate();
            }
        }
    }

}
