/*
 * Contract for a source that yields a sequence of mapping providers.
 */
using System.Collections.Generic;

namespace Foundation.Persistence.Mapping
{
    public interface IPersistenceMapping
    {
        IEnumerable<IMappingProvider> Map();
    }
}
