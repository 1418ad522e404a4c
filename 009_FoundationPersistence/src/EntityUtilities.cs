/*
 * Keeps a list and a related change in step. The caller's setter action runs only when membership
 * really changes: adding an item that is not in the list, or removing one that is. Duplicates and
 * absent items are skipped without calling the setter.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Foundation.Persistence
{
    using Foundation.Core.Utilities;

    public static class EntityUtilities
    {
        public static void ManyToOneListAdd<TEntity>(IList<TEntity> list, TEntity item, Action setter)
        {
            Contract.Requires<ArgumentNullException>(list != null, "list");
            Contract.Requires<ArgumentNullException>(item != null, "item");
            Contract.Requires<ArgumentNullException>(setter != null, "setter");

            // The setter runs before Add, so if the setter throws, the list is left unchanged.
            if (!list.Contains(item))
            {
                setter();
                list.Add(item);
            }
        }

        public static void ManyToOneListRemove<TEntity>(IList<TEntity> list, TEntity item, Action setter)
        {
            Contract.Requires<ArgumentNullException>(list != null, "list");
            Contract.Requires<ArgumentNullException>(item != null, "item");
            Contract.Requires<ArgumentNullException>(setter != null, "setter");

            // Contains and Remove both rely on the item's equality, so an equal but distinct
            // instance counts as present.
            if (list.Contains(item))
            {
                setter();
                list.Remove(item);
            }
        }
    }
}
