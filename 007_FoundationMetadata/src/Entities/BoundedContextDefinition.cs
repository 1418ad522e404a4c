/*
 * Pairs a bounded-context contract type with a bounded type that is set later through the internal
 * SetBoundedType; until that call, BoundedType is null.
 */
using System;
using Foundation.Core;

namespace Foundation.Metadata.Entities
{
    public class BoundedContextDefinition
    {
        public Type ContractType { get; private set; }
        public Type BoundedType { get; private set; }

        public BoundedContextDefinition(Type type)
        {
            ContractType = type;
        }

        internal void SetBoundedType(Type boundedType)
        {
            BoundedType = boundedType;
        }
    }
}
