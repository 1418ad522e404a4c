using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Foundation.Specification.Metadata;

namespace Foundation.Specification.RuleEngine
{
    /// <summary>
    /// Represents a validation rule.
    /// </summary>
    /// <typeparam name="T">The type of parent object that the validation rule operates on. e.g. this could be Customer.</typeparam>
    /// <typeparam name="TReturn">The type of object that the validation rule operates on. e.g. this could be DateTime</typeparam>
    public abstract class RuleComponent<T, TReturn> : IRuleMetadataProvider
    {
        /// <summary>
        /// InnerRules starts empty, so metadata consumers never see null.
        /// </summary>
        protected RuleComponent()
        {
            InnerRules = new List<IRuleMetadataProvider>();
        }

        /// <summary>
        /// This is set only through LateBind. It is default(T) until LateBind runs, so rules that
        /// read it must be bound first.
        /// </summary>
        protected T ParentObject { get; private set; }

        public virtual string Message { get; set; }

        /// <summary>
        /// The setter is internal, so consumers set codes through RuleComposite.SpecifyCustomCode.
        /// </summary>
        public virtual string Code { get; internal set; }

        public virtual List<IRuleMetadataProvider> InnerRules { get; set; }

        /// <summary>
        /// This implementation returns the IRuleMetadataProvider provider object for this rule.
        /// Derived classes may need to override this method to provide a special IRuleMetadataProvider.
        /// </summary>
        public virtual IRuleMetadataProvider GetMetadata()
        {
            return this;
        }

        /// <summary>
        /// Method that validates a parent ccontext & returns a <see cref="RuleOutcome"/> object which
        /// represents the validation result.
        /// </summary>
        /// <param name="objectToValidate"></param>
        public abstract RuleOutcome Validate(TReturn objectToValidate);

        /// <summary>
        /// Returns the System.Type representing the Type of Rule this is.
        /// </summary>
        public Type RuleType { get; internal set; }

        /// <summary>
        /// Injects parent context into the rule validator allowing the comparison of values from a
        /// different contexts.
        /// </summary>
        /// <param name="parentObject">The context the validator is being executed against.</param>
        public virtual void LateBind(T parentObject)
        {
            ParentObject = parentObject;
        }

        /// <summary>
        /// Convenience method to create a new instance of <see cref="RuleOutcome"/>.
        /// This is typically used to express the result of a validation performed.
        /// </summary>
        /// <param name="passed">True is the validation rule passes, otherwise false.</param>
        protected RuleOutcome BuildOutcome(bool passed)
        {
            return new RuleOutcome(passed);
        }

        /// <summary>
        /// Convenience method to create a new instance of <see cref="RuleOutcome"/>.
        /// </summary>
        /// <param name="passed">True is the validation rule passes, otherwise false.</param>
        /// <param name="formattedMessage">The message formatted with the passed validation value.</param>
        protected RuleOutcome BuildOutcome(bool passed, string formattedMessage)
        {
            // This overload and the next carry the rule's Code. The bool-only and details-only
            // overloads leave Code and Message null.
            return new RuleOutcome(passed, Code, formattedMessage);
        }

        /// <summary>
        /// Convenience method to create a new instance of <see cref="RuleOutcome"/>.
        /// </summary>
        /// <param name="passed">True is the validation rule passes, otherwise false.</param>
        /// <param name="formattedMessage">The message formatted with the passed validation value.</param>
        /// <param name="outcomeDetails">The is a list of <see cref="RuleOutcome"/> which represents any children validations ran against a rule.</param>
        protected RuleOutcome BuildOutcome(bool passed, string formattedMessage, IList<RuleOutcome> outcomeDetails)
        {
            return new RuleOutcome(passed, Code, formattedMessage, outcomeDetails);
        }

        /// <summary>
        /// Convenience method to create a new instance of <see cref="RuleOutcome"/>.
        /// </summary>
        /// <param name="passed">True is the validation rule passes, otherwise false.</param>
        /// <param name="outcomeDetails">This is a list of <see cref="RuleOutcome"/> which represents any children validations ran against a rule.</param>
        protected RuleOutcome BuildOutcome(bool passed, IList<RuleOutcome> outcomeDetails)
        {
            return new RuleOutcome(passed, outcomeDetails);
        }

        /// <summary>
        /// Rule composite rule short circuit operator that allows for short circuiting of a set of composite rules
        /// depending on the state of the encapsulated context.
        /// </summary>
        /// <param name="objectToValidate">The instance of the object that we are possibly going to short circuit the sibling validation execution against.</param>
        public virtual bool ShouldContinue(TReturn objectToValidate)
        {
            // A false result stops a RuleComposite from running its remaining rules, and that
            // composite then reports a pass.
            return true;
        }
    }
}
