using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core.Utilities;
using Foundation.Specification.Metadata;

namespace Foundation.Specification.RuleEngine
{
    /// <summary>
    /// Composite RuleComponent class that provides a composite implementation of RuleComponent.
    /// This implementation support for extensions and evaluates validators differently from other
    /// composite pattern variants.
    /// </summary>
    /// <typeparam name="T">The type of parent object that the validation rule is operating against. e.g. this could be Customer.</typeparam>
    /// <typeparam name="TReturn">The type of object the rule operates on. e.g. this could be DateTime.</typeparam>
    internal class RuleComposite<T, TReturn> : RuleComponent<T, TReturn>
    {
        /// <summary>
        /// Instantiates and returns a new instance of a CompositeRuleComponent.
        /// </summary>
        public RuleComposite(RuleComponent<T, TReturn> definingRule)
        {
            // Every composite runs its DefiningRule first, and that rule gates all the others.
            DefiningRule = definingRule;
            Rules = new List<RuleComponent<T, TReturn>>();
            OutcomeDetails = new List<RuleOutcome>();
        }

        /// <summary>
        /// Gets the collection of RuleComponents currently being managed by the composite RuleComponent.
        /// </summary>
        public IList<RuleComponent<T, TReturn>> Rules { get; private set; }

        /// <summary>
        /// Gets the collection of RuleOutcomes as the result of evaluating each of the individual RuleComponent objects.
        /// </summary>
        public IList<RuleOutcome> OutcomeDetails { get; private set; }

        /// <summary>
        /// Gets the defining rule, this rule is within composite.
        /// </summary>
        public RuleComponent<T, TReturn> DefiningRule { get; private set; }

        /// <summary>
        /// Adds new <see cref="RuleComponent{T,TValue}"/> to the composite collection of rules.
        /// </summary>
        /// <param name="ruleToAdd">The <see cref="RuleComponent{T,TValue}"/> to add.</param>
        public void AddRule(RuleComponent<T, TReturn> ruleToAdd)
        {
            // A null ruleToAdd is accepted here and fails later in LateBind or Validate.
            Contract.Requires<ArgumentNullException>(DefiningRule != null, "A DefiningRule não foi especificada.");

            Rules.Add(ruleToAdd);
        }

        /// <summary>
        /// Injects parent context into the rule validator allowing the comparison of values from
        /// different contexts.
        /// </summary>
        /// <param name="parentObject">The context the validator is being executed against.</param>
        public override void LateBind(T parentObject)
        {
            // The parent context has to reach every child; a missing child would see default(T) in
            // ParentObject.
            DefiningRule.LateBind(parentObject);

            foreach(var rule in Rules)
            {
                rule.LateBind(parentObject);
            }
        }

        /// <summary>
        /// Gets the message property of DefiningRule.
        /// </summary>
        public override string Message
        {
            // Message and Code come from DefiningRule, so BuildOutcome reports the defining rule's
            // Code even when a child rule failed.
            get { return DefiningRule.Message; }
        }

        /// <summary>
        /// Gets the code property of DefiningRule.
        /// </summary>
        public override string Code
        {
            get { return DefiningRule.Code; }
        }

        /// <summary>
        /// Validate the value and all the other composite rules stored within the Rules collection.
        /// </summary>
        /// <param name="objectToValidate">The value that is being validated.</param>
        /// <returns>A <see cref="RuleOutcome"/> that indicates whether value was valid according to validator
        /// validation.</returns>
        public override RuleOutcome Validate(TReturn objectToValidate)
        {
            Contract.Requires<ArgumentNullException>(DefiningRule != null, "A DefiningRule não foi especificada.");
            
            // This order matters: a failing defining rule is reported before ShouldContinue is
            // called, so a CaseRule condition is never evaluated on failure.
            var definingRuleOutcome = DefiningRule.Validate(objectToValidate);

            RuleOutcome ruleOutcome;
            if (!definingRuleOutcome.Passed)
            {
                // Defining rule did not pass.
                ruleOutcome = BuildOutcome(false, definingRuleOutcome.Message);
            }
            else if (!DefiningRule.ShouldContinue(objectToValidate))
            {
                //Exit early, as the defining rule states we should not proceed any further
                //with other composite rules, so the object validation is marked as passed
                ruleOutcome = BuildOutcome(true);
            }
            else
            {
                //Defining rules have passed, so validate the rest of the composite
                //rules that the object possesses
                OutcomeDetails =
                    Rules.Select(x => x.Validate(objectToValidate))
                         .ToList();

                // With no child rules, All returns true and the message is empty.
                var passedAllValidations = OutcomeDetails.All(x => x.Passed);
                var firstFailingValidation = OutcomeDetails.FirstOrDefault(x => x.Passed == false);
                var validationOutcomeMessage =
                    firstFailingValidation != null
                        ? firstFailingValidation.Message
                        : string.Empty;

                ruleOutcome = BuildOutcome(passedAllValidations, validationOutcomeMessage, OutcomeDetails.ToList());
            }

            return ruleOutcome;
        }

        /// <summary>
        /// If a derivee implements the GetMetadata() method, then the RuleComponent's internal rule handling is defunct.
        /// Derivees must implement their own rule type detection.
        /// </summary>
        public override IRuleMetadataProvider GetMetadata()
        {
            // Rebuilt on each call, so InnerRules always reflects the current contents of Rules.
            InnerRules = new List<IRuleMetadataProvider>();
            InnerRules.AddRange(BuildRulesMetadata());
            return this;
        }

        private IEnumerable<IRuleMetadataProvider> BuildRulesMetadata()
        {
            var compositeRules = Rules.OfType<RuleComposite<T, TReturn>>().ToList();
            // Except and Union use default equality, so a rule that appears twice in Rules shows
            // up only once in the metadata.
            var otherRules = Rules.Except(compositeRules).ToList();

            return
                compositeRules.Select(x => x.GetMetadata())
                              .Union(otherRules)
                              .ToList();
        }

        /// <summary>
        /// Returns a collection of IMetadataProvider objects that represent attributes attached to the specified property or property type.
        /// </summary>
        public IList<IMetadataProvider> GetMetadataProviders()
        {
            // Nested composites are flattened, so the result lists leaf metadata providers from
            // every level.
            var compositeRules = Rules.OfType<RuleComposite<T, TReturn>>()
                                      .SelectMany(x => x.GetMetadataProviders());

            var returnValue = Rules.OfType<IMetadataProvider>()
                                   .Union(compositeRules)
                                   .ToList();

            return returnValue;
        }

        /// <summary>
        /// Allows users to specify an optional message that should be displayed when
        /// the validation condition has been met for a rule.
        /// </summary>
        /// <param name="message">The message format string.
        /// <see cref="System.String.Format(string, object)"/></param>
        public void SpecifyCustomMessage(string message)
        {
            // This applies to the last added rule, so it must be called right after the AddRule it
            // refers to. With no rules, Last() throws.
            Rules.Last().Message = message;
        }

        /// <summary>
        /// Allows users to specify an optional code that be attached to a validation failure.
        /// This allows library consumers to attach unique codes such as "INVALID_NAME" to failure messages
        /// if special visual markup is required.
        /// </summary>
        /// <param name="code">The code to attach to the rule.</param>
        public void SpecifyCustomCode(string code)
        {
            // Same ordering rule as SpecifyCustomMessage.
            Rules.Last().Code = code;
        }
    }
}
