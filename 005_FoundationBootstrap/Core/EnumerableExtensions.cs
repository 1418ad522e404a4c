// The ForEach extension that Castle.Core up to 3.3 offered in Castle.Core.Internal; Castle.Core 4 no longer
// has it, and the callers (namespace Foundation.*) find this one without a change.
using System;
using System.Collections.Generic;

namespace Foundation
{
    public static class EnumerableExtensions
    {
        public static void ForEach<T>(this IEnumerable<T> items, Action<T> action)
        {
            if (items == null)
                return;

            foreach (T item in items)
            {
                action(item);
            }
        }
    }
}
