/*
 * Always passes, whatever the value, without a message argument.
 */
namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class OptmistRule<T, TR> : RuleComponent<T, TR>
    {
        public override RuleOutcome Validate(TR objectToValidate)
        {
            return BuildOutcome(true);
        }
    }
}
