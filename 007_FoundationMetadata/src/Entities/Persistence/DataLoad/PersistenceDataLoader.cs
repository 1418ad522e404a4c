/*
 * Chooses when seed entities of type T are written: only into an empty table, or only when no
 * stored row matches on the given properties.
 */
using System;
using System.Linq.Expressions;
using Foundation.Core;
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    public class PersistenceDataLoader<T> : IPersistenceDataLoader where T : EntityBase
    {
        public IEntityLoadDefinition<T> WhenEmptyTable()
        {
            return new WhenEmptyTableDefinitionDecorator<T>();
        }
        
        public IEntityLoadDefinition<T> WhenNoMatches(params Expression<Func<T, object>>[] propertiesToMatch)
        {
            return new WhenNoMatchesDefinitionDecorator<T>(propertiesToMatch);
        }
    }
}
