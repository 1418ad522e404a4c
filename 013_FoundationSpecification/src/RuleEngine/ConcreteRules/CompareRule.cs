using System;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    /// <summary>
    /// Provides validation support by comparing two IComparable objects's values
    /// </summary>
    public class CompareRule<T> : RuleComponent<T, object>
    {
        /// <summary>
        /// The expected value is compared with object.Equals. Two nulls count as equal, and boxed
        /// values of different types do not.
        /// </summary>
        private readonly object _databaseEntity;

        public CompareRule(object databaseEntity)
        {
            _databaseEntity = databaseEntity;
            // The stored value is formatted in at construction. Braces in its text are doubled so
            // the later string.Format call reads them as literal text.
            Message = string.Format("Os valores informados devem ser iguais. Valor existente: '{0}'.",
                                    Convert.ToString(databaseEntity).Replace("{", "{{").Replace("}", "}}"));
        }

        public override RuleOutcome Validate(object objectToValidate)
        {
            var passed = Equals(_databaseEntity, objectToValidate);
            var message = string.Format(Message, _databaseEntity, objectToValidate);

            return BuildOutcome(passed, message);
        }
    }
}
