namespace Foundation.Specification.Metadata
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Defines interface for rule metadata providers.
    /// </summary>
    public interface IRuleMetadataProvider
    {
        /// <summary>
        /// Retrieves the type of the rule.
        /// </summary>
        Type RuleType { get; }

        /// <summary>
        /// Retrieves the message.
        /// </summary>
        string Message { get; }

        /// <summary>
        /// Retrieves the code
        /// </summary>
        string Code { get; }

        /// <summary>
        /// Retrieves the inner rules.
        /// </summary>
        List<IRuleMetadataProvider> InnerRules { get; }

        /// <summary>
        /// Retrieves metadata related to the rule.
        /// </summary>
        /// <returns>Rule metadata.</returns>
        IRuleMetadataProvider GetMetadata();
    }
}
