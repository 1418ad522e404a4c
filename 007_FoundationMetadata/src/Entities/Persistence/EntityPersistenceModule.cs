/*
 * Base for modules that declare persistent entities. In LoadStructures a subclass calls Define for
 * each entity type, which records an EntityDefinition keyed by that type, and BoundedContext for
 * each interface. In LoadFieldFactories it calls DefineFieldFactory. The bootstrap reads
 * Definitions and BoundedContexts after LoadStructures, and FieldFactories after
 * InitializeFieldFactories.
 */
using System.Collections.Generic;

namespace Foundation.Metadata.Entities.Persistence
{
    using System;
    using Foundation.Core;
    using Fields;

    public abstract class EntityPersistenceModule
    {
        /// <summary>
        /// Stays null until InitializeFieldFactories runs. While it is null, DefineFieldFactory
        /// does nothing and FieldFactories returns an empty array.
        /// </summary>
        IList<FieldFactory> _fieldFactories;

        protected EntityPersistenceModule()
        {
            Definitions = new Dictionary<Type, EntityDefinition>();
            BoundedContexts = new List<Type>();
        }


        /// <summary>
        /// Carrega as estruturas de metadados das entidades do módulo.
        /// </summary>
        public abstract void LoadStructures();

        public IDictionary<Type, EntityDefinition> Definitions { get; private set; }

        public IList<Type> BoundedContexts { get; private set; }

        #region Métodos

        public IPersistentEntityDefinition<TEntity> Define<TEntity>() where TEntity : class
        {
            // Overloads without a schema use the empty string as the persistence model name, so
            // those entities share one schema group.
            return this.Define<TEntity>(String.Empty);
        }

        public IPersistentEntityDefinition<TEntity> Define<TEntity>(EntityConventions conventions) where TEntity : class
        {
            return this.Define<TEntity>(String.Empty, conventions);
        }

        public IPersistentEntityDefinition<TEntity> Define<TEntity>(string persistenceSchemaName) where TEntity : class
        {
            return this.Define<TEntity>(persistenceSchemaName, null);
        }

        public IPersistentEntityDefinition<TEntity> Define<TEntity>(string persistenceSchemaName, EntityConventions conventions)
            where TEntity : class
        {
            var type = typeof(TEntity);

            if (conventions == null)
            {
                // A null argument becomes default EntityConventions, so definitions made here
                // always have PersistenceConventions set.
                conventions = new EntityConventions();
            }

            EntityDefinition definition = new EntityDefinition(type.Name)
            {
                EntityType = type,
                PersistenceModelName = persistenceSchemaName,
                PersistenceConventions = conventions
            };

            // Dictionary.Add throws ArgumentException if the same type is defined twice in one
            // module. Duplicates across modules are caught by the bootstrap.
            Definitions.Add(type, definition);

            // The wrapper receives the same definition instance stored in Definitions.
            return new PersistentEntityDefinition<TEntity>(definition);
        }

        public void BoundedContext<TBoundedContext>() where TBoundedContext : IBoundedContext
        {
            BoundedContexts.Add( typeof(TBoundedContext) );
        }

        public virtual void LoadFieldFactories()
        {
        }

        public void DefineFieldFactory<TFactory>() where TFactory : FieldFactory, new()
        {
            if (_fieldFactories != null)
                _fieldFactories.Add(new TFactory());
        }

        internal void InitializeFieldFactories()
        {
            // Each call starts a new list, so a second call drops factories registered in the
            // first.
            _fieldFactories = new List<FieldFactory>();
            LoadFieldFactories();
        }

        public IEnumerable<FieldFactory> FieldFactories
        {
            get
            {
                if( _fieldFactories == null )
                    return new FieldFactory[] {};
                return _fieldFactories;
            }
        }

        #endregion
    }
}
