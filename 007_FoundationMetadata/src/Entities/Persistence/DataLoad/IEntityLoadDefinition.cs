using System.Collections.Generic;
using Foundation.Core;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    /// <summary>
    /// Collects objects of an EntityBase type to be saved as a data load. It is contravariant in T.
    /// </summary>
    public interface IEntityLoadDefinition<in T> where T : EntityBase
    {
        /// <summary>
        /// Adiciona um objeto para ser persistido
        /// </summary>
        /// <param name="objectToAdd"></param>
        void Add(T objectToAdd);

        /// <summary>
        /// Adiciona uma coleção de objetos para serem persistidos
        /// </summary>
        /// <param name="objectsToAdd"></param>
        void AddMany(IEnumerable<T> objectsToAdd);
    }
}
