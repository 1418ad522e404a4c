namespace Foundation.Specification.Interfaces
{
    using System;
    using System.Linq.Expressions;

    using RuleEngine;

    /// <summary>
    /// Describes the rules of a single entity property.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    /// <typeparam name="TReturn">Property type.</typeparam>
    public interface IPropertySpecification<T, TReturn>
    {
        /// <summary>
        /// Negates the following rule.
        /// </summary>
        IPropertySpecification<T, TReturn> Not { get; }

        /// <summary>
        /// Indicates that the property may be null.
        /// </summary>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Nullable();

        /// <summary>
        /// Indicates that the property may be null or default.
        /// </summary>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> NullableOrDefault();

        /// <summary>
        /// Applies the provided inner rules.
        /// </summary>
        /// <param name="innerRules">Rules to be applied.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Then(Action<IPropertySpecification<T, TReturn>> innerRules);

        /// <summary>
        /// Adds the provided rule to the specification.
        /// </summary>
        /// <param name="rule">Rule to be added.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> AddRule(RuleComponent<T, TReturn> rule);

        /// <summary>
        /// Sets the message of the last rule.
        /// </summary>
        /// <param name="messageFormat">Message format.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> WithMessage(string messageFormat);

        /// <summary>
        /// Sets the code of the last rule.
        /// </summary>
        /// <param name="code">Rule code.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> WithCode(string code);

        /// <summary>
        /// Adds a condition on the property value.
        /// </summary>
        /// <param name="condition">Condition to be checked.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Check(Expression<Func<TReturn, bool>> condition);

        /// <summary>
        /// Adds a condition on the entity.
        /// </summary>
        /// <param name="condition">Condition to be checked.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Check(Expression<Func<T, bool>> condition);

        /// <summary>
        /// Indicates that the property depends on the provided property.
        /// </summary>
        /// <typeparam name="TRequiredPropertyType">Type of the required property.</typeparam>
        /// <param name="propertyAccessor">Required property accessor.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> DependsOnProperty<TRequiredPropertyType>(Expression<Func<T, TRequiredPropertyType>> propertyAccessor);

        /// <summary>
        /// Indicates that the property is required.
        /// </summary>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Required();

        /// <summary>
        /// Starts a case rule with a condition on the entity.
        /// </summary>
        /// <param name="condition">Case rule condition.</param>
        /// <returns>Valued condition specification.</returns>
        IValuedConditionSpecification<T, TReturn> Case(Expression<Func<T, bool>> condition);

        /// <summary>
        /// Starts a case rule with a condition on the property value.
        /// </summary>
        /// <param name="condition">Case rule condition.</param>
        /// <returns>Valued condition specification.</returns>
        IValuedConditionSpecification<T, TReturn> Case(Expression<Func<TReturn, bool>> condition);

        /// <summary>
        /// Retrieves the property name.
        /// </summary>
        string PropertyName { get; }
    }
}
