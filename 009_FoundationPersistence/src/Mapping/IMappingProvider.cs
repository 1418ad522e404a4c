/*
 * Pairs a persistent type with its mapping object, held untyped as object.
 */
using System;

namespace Foundation.Persistence.Mapping
{
    public interface IMappingProvider
    {
        Type PersistentType { get; }

        object NativeMapping { get; set; }
    }
}
