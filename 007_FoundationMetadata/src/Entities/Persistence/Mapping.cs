/*
 * Fluent mapping over a single EntityDefinition. HasMany and HasOne add a CollectionField or an
 * AssociationField, named after the selected property, to the entity's fields. They return a
 * nested builder that sets the inverse property and lazy loading on that same field.
 * DatabaseSchema sets the schema name and returns this mapping for chaining. Because the field is
 * already in the entity's list, later builder calls change the stored field directly.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Foundation.Metadata.Entities.Persistence
{
    using Foundation.Core.Utilities;
    using Foundation.Metadata.Entities.Fields;

    using Contract = Core.Utilities.Contract;

    internal class Mapping<T> : IMapping<T> where T : class
    {
        #region Properties

        public EntityDefinition Entity { get; private set; }

        #endregion

        #region Constructors

        public Mapping(EntityDefinition entity)
        {
            Contract.Requires<ArgumentNullException>(entity != null, "entity");
            this.Entity = entity;
        }

        #endregion

        #region Methods

        public IMultipleRelationMapping<T, P> HasMany<P>(Expression<Func<T, IEnumerable<P>>> relation) where P : class
        {
            // The field is named after the selected property; for example, x => x.Orders produces
            // a field named Orders.
            string relationFieldName = relation.GetPropertyInfo().Name;
            var manyToManyField = new CollectionField(Entity, relationFieldName);

            Entity.Fields.Add(manyToManyField);

            // A CollectionField is accepted where an AssociationField is expected, so a single
            // builder type serves both relation kinds.
            return new MultipleRelationMapping<T, P>(manyToManyField);
        }

        public ISingleRelationMapping<T, P> HasOne<P>(Expression<Func<T, P>> relation) where P : class
        {
            string relationFieldName = relation.GetPropertyInfo().Name;
            var associationField = new AssociationField(Entity, relationFieldName);

            Entity.Fields.Add(associationField);

            return new MultipleRelationMapping<T, P>(associationField);
        }

        public IMapping<T> DatabaseSchema(string name)
        {
            Entity.DatabaseSchema = name;
            return this;
        }

        #endregion

        private class MultipleRelationMapping<TM,P> : IMultipleRelationMapping<TM,P>, ISingleRelationMapping<TM,P>
            where P : class
            where TM : class
        {
            #region Properties

            /// <summary>
            /// Inverse and NotLazyLoad change this field in place and return the same builder for
            /// chaining.
            /// </summary>
            protected AssociationField Field { get; private set; }

            #endregion

            #region Constructors

            public MultipleRelationMapping(AssociationField field)
            {
                Contract.Requires<ArgumentNullException>(field != null, "field");
                this.Field = field;
            }

            #endregion

            #region Methods

            public ISingleRelationMapping<TM, P> Inverse(Expression<Func<P, TM>> relation)
            {
                // MetadataPersistenceMapping later reads this as FieldOptions.InversePropertyName.
                this.Field.TargetPropertyName = relation.GetPropertyInfo().Name;
                return this;
            }

            public ISingleRelationMapping<TM, P> NotLazyLoad()
            {
                // Read back as FieldOptions.DisableLazyLoading when the field is mapped.
                this.Field.DisableLazyLoad = true;
                return this;
            }

            #endregion
        }
    }
}
