namespace Foundation.Specification
{
    using System;
    using System.Linq.Expressions;

    using Interfaces;
    using RuleEngine.ConcreteRules;

    /// <summary>
    /// Condition specification that can be finalized by specifying the expected value.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    /// <typeparam name="TReturn">Rule type. Always a primitive value type.</typeparam>
    internal class ValuedConditionSpecification<T, TReturn> : IValuedConditionSpecification<T, TReturn>
    {
        /// <summary>
        /// Parent property specification. The property specification to which the case rule should be added.
        /// </summary>
        private readonly PropertySpecification<T, TReturn> _propertySpecification;

        /// <summary>
        /// Case rule condition. Indicates whether the following rules should be applied.
        /// </summary>
        private readonly Expression<Func<T, bool>> _condition;

        /// <summary>
        /// Initializes a new instance of the ValuedConditionSpecification class.
        /// </summary>
        /// <param name="propertySpecification">Parent property specification.</param>
        /// <param name="condition">Case rule condition.</param>
        public ValuedConditionSpecification(PropertySpecification<T, TReturn> propertySpecification, Expression<Func<T, bool>> condition)
        {
            // The parent spec receives every rule built here, and the condition is tested against
            // the whole entity.
            _propertySpecification = propertySpecification;
            _condition = condition;
        }

        /// <summary>
        /// Indicates that property should be equal to the specified value.
        /// </summary>
        /// <param name="expectedValue">Specified value.</param>
        /// <returns>Property specification.</returns>
        public IPropertySpecification<T, TReturn> ValueShouldBe(TReturn expectedValue)
        {
            // Adds a valued case rule that applies only when the condition holds. It returns the
            // parent spec so the fluent chain can continue on the property.
            return CreateAndAddRule(true, expectedValue);
        }

        /// <summary>
        /// Indicates that property should not be equal to the specified value.
        /// </summary>
        /// <param name="expectedValue">Specified value.</param>
        /// <returns>Property specification.</returns>
        public IPropertySpecification<T, TReturn> ValueShouldNotBe(TReturn expectedValue)
        {
            // Same as ValueShouldBe but compares with not-equals. The shouldBeEqual flag selects
            // the comparison.
            return CreateAndAddRule(false, expectedValue);
        }

        /// <summary>
        /// Indicates that the specified rule should be applied in case that the condition is met.
        /// </summary>
        /// <param name="innerRules">Rules to be applied.</param>
        /// <returns>Property specification.</returns>
        public IPropertySpecification<T, TReturn> Then(Action<IPropertySpecification<T, TReturn>> innerRules)
        {
            // The case rule is added before the inner rules so that, in the parent's rule list, it
            // comes ahead of the rules that Then adds.
            _propertySpecification.AddRule(new CaseRule<T, TReturn>(_condition));

            return _propertySpecification.Then(innerRules);
        }

        /// <summary>
        /// Creates a valued case rule that handles setting the expected value and adds it to the property specification.
        /// </summary>
        /// <param name="shouldBeEqual">Indicates whether the provided value should be compared with equals or not equals.</param>
        /// <param name="expectedValue">Expected value.</param>
        /// <returns>Property specification.</returns>
        private IPropertySpecification<T, TReturn> CreateAndAddRule(bool shouldBeEqual, TReturn expectedValue)
        {
            // The condition, the comparison mode and the expected value all go into one rule. No
            // separate case rule is added here.
            var rule = new ValuedCaseRule<T, TReturn>(_condition, shouldBeEqual, expectedValue);
            _propertySpecification.AddRule(rule);

            return _propertySpecification;
        }
    }
}
