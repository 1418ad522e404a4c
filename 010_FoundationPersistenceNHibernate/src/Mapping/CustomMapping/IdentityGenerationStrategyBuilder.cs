/*
 * Wraps FluentNHibernate's identifier generator builder. Each method selects one generator on the
 * wrapped builder and returns the owning IdentityPart rather than this builder. A chain such as
 * Id(x => x.Id).GeneratedBy.Native().Column("ID") therefore carries on with identity settings.
 */
using System;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    public class IdentityGenerationStrategyBuilder
    {
        /// <summary>
        /// The IdentityPart that created this builder, handed back by every strategy method.
        /// </summary>
        private readonly IdentityPart _identityPart;
        private readonly FluentNHibernate.Mapping.IdentityGenerationStrategyBuilder<FluentNHibernate.Mapping.IdentityPart>
            _innerStrategy;

        public IdentityGenerationStrategyBuilder(IdentityPart identityPart,
                                                 FluentNHibernate.Mapping.IdentityGenerationStrategyBuilder<
                                                     FluentNHibernate.Mapping.IdentityPart> innerStrategy)
        {
            _identityPart = identityPart;
            _innerStrategy = innerStrategy;
        }

        public IdentityPart Identity()
        {
            _innerStrategy.Identity();
            return _identityPart;
        }

        public IdentityPart Sequence(string sequenceName)
        {
            _innerStrategy.Sequence(sequenceName);
            return _identityPart;
        }

        public IdentityPart Guid()
        {
            _innerStrategy.Guid();
            return _identityPart;
        }

        public IdentityPart Assigned()
        {
            _innerStrategy.Assigned();
            return _identityPart;
        }

        public IdentityPart Native()
        {
            _innerStrategy.Native();
            return _identityPart;
        }

        /// <summary>
        /// Forwards to fluent's Increment generator.
        /// </summary>
        public IdentityPart Incriment()
        {
            _innerStrategy.Increment();
            return _identityPart;
        }
    }
}
