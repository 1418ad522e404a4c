/*
 * Writes seed entities only when the table for T has no rows. Each call opens its own unit of
 * work, checks with Any, saves through EntityLoadDefinition and then commits.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Persistence;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    public class WhenEmptyTableDefinitionDecorator<T> : IEntityLoadDefinition<T> where T : EntityBase
    {
        public void Add(T objectToAdd)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                // The check runs on every call. After one Add commits, a second Add on the same
                // decorator finds a row and writes nothing. If the table is not empty, the unit of
                // work is disposed without Commit.
                if (!repository.Query<T>().Any())
                {
                    EntityLoadDefinition<T> loadDefinition = new EntityLoadDefinition<T>(repository);
                    loadDefinition.Add(objectToAdd);
                    unitOfWork.Commit();
                }
            }
        }

        public void AddMany(IEnumerable<T> objectsToAdd)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                if (!repository.Query<T>().Any())
                {
                    EntityLoadDefinition<T> loadDefinition = new EntityLoadDefinition<T>(repository);
                    // All objects are saved in one unit of work and committed together.
                    loadDefinition.AddMany(objectsToAdd);
                    unitOfWork.Commit();
                }
            }
        }
    }
}
