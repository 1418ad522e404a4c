/*
 * Base for seed-data modules. A subclass implements LoadData, builds entities with Create and
 * picks a write condition through Load.
 */
using System;
using System.Collections.Generic;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    using Castle.Core.Internal;
    using Core;

    public abstract class PersistenceDataLoadModule
    {
        protected PersistenceDataLoadModule()
        {
            Wrappers = new List<IPersistenceDataLoader>();
        }

        public abstract void LoadData();

        public IList<IPersistenceDataLoader> Wrappers { get; private set; }

        public T Create<T>(params Action<T>[] attributions) where T : EntityBase, new()
        {
            Core.Utilities.Contract.Requires<ArgumentNullException>(attributions != null, "[ArgumentNull] attributions cannot be null.");

            T objectInitialization = new T();
            // The attributions run in array order on the new instance, so a later one overwrites a
            // property set by an earlier one. An empty array yields a default-constructed entity.
            attributions.ForEach(x => x(objectInitialization));

            return objectInitialization;
        }

        public PersistenceDataLoader<T> Load<T>() where T : EntityBase
        {
            PersistenceDataLoader<T> dataLoader = new PersistenceDataLoader<T>();
            // Every loader handed out is also kept in Wrappers.
            Wrappers.Add(dataLoader);

            return dataLoader;
        }
    }
}
