namespace Foundation.Specification.Interfaces
{
    using System;

    /// <summary>
    /// Describes a condition specification that can be finalized by specifying the expected value.
    /// </summary>
    /// <typeparam name="T">Entity type.</typeparam>
    /// <typeparam name="TReturn">Property type.</typeparam>
    public interface IValuedConditionSpecification<T, TReturn>
    {
        /// <summary>
        /// Indicates that property should be equal to the specified value.
        /// </summary>
        /// <param name="expectedValue">Specified value.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> ValueShouldBe(TReturn expectedValue);

        /// <summary>
        /// Indicates that property should not be equal to the specified value.
        /// </summary>
        /// <param name="expectedValue">Specified value.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> ValueShouldNotBe(TReturn expectedValue);

        /// <summary>
        /// Indicates that the specified rule should be applied in case that the condition is met.
        /// </summary>
        /// <param name="innerRules">Rules to be applied.</param>
        /// <returns>Property specification.</returns>
        IPropertySpecification<T, TReturn> Then(Action<IPropertySpecification<T, TReturn>> innerRules);
    }
}
