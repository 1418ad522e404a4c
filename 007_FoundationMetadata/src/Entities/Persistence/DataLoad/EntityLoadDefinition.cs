/*
 * Saves entities into the repository it is given, with no condition and no commit. The decorators
 * wrap it around their unit-of-work repository and commit afterwards.
 */
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    using System;
    using System.Collections.Generic;
    using Core;
    using Foundation.Persistence;

    public class EntityLoadDefinition<T> : IEntityLoadDefinition<T> where T : EntityBase
    {
        private readonly IRepository _repository;

        public EntityLoadDefinition(IRepository repository)
        {
            _repository = repository;
        }

        public void Add(T objectToAdd)
        {
            Contract.Requires<ArgumentNullException>(objectToAdd != null, "ObjectInitialization cannot be null.");
            _repository.Save(objectToAdd);
        }

        public void AddMany(IEnumerable<T> objectsToAdd)
        {
            Contract.Requires<ArgumentNullException>(objectsToAdd != null, "ObjectsToAdd cannot be null.");

            // Copying into a list enumerates the input completely, and only once, before the first
            // Save call.
            List<T> objectDataList = new List<T>(objectsToAdd);
            foreach (T objectToAdd in objectDataList)
            {
                _repository.Save(objectToAdd);
            }
        }
    }
}
