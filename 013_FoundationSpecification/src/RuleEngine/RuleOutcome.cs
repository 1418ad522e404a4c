using System.Collections.Generic;

namespace Foundation.Specification.RuleEngine
{
    /// <summary>
    /// Represents the outcome of evaluating a validation rule.
    /// </summary>
    public class RuleOutcome
    {
        /// <summary>
        /// OutcomeDetails is never null from this constructor; the constructors that take details
        /// store the list as given.
        /// </summary>
        public RuleOutcome(bool passed)
        {
            OutcomeDetails = new List<RuleOutcome>();
            Passed = passed;
        }

        public RuleOutcome(bool passed, IList<RuleOutcome> outcomeDetails)
        {
            OutcomeDetails = outcomeDetails;
            Passed = passed;
        }

        public RuleOutcome(bool passed, string code, string message)
        {
            OutcomeDetails = new List<RuleOutcome>();
            Passed = passed;
            Code = code;
            Message = message;
        }

        public RuleOutcome(bool passed, string code, string message, IList<RuleOutcome> outcomeDetails)
        {
            Passed = passed;
            OutcomeDetails = outcomeDetails;
            Code = code;
            Message = message;
        }

        /// <summary>
        /// Returns whether the validation rule has passed.
        /// </summary>
        public bool Passed { get; private set; }

        /// <summary>
        /// Returns an IList of <see cref="RuleOutcome"/> which allows the consumer of this library
        /// to build hierarchies representing composite rules.
        /// </summary>
        public IList<RuleOutcome> OutcomeDetails { get; private set; }

        /// <summary>
        /// Returns the message that has been associated with the validation rule.
        /// </summary>
        public string Message { get; private set; }

        /// <summary>
        /// Returns the code that has been associated with the 
        /// validation rule. This value is optional and will be null
        /// if the consumer has not provided a code value.
        /// </summary>
        public string Code { get; set; }

        /// <summary>
        /// Returns a list of all of the RuleOutcome objects that are the child validations
        /// </summary>
        public IList<RuleOutcome> FetchDetails()
        {
            // The result starts with this outcome, followed by every nested detail in depth-first
            // order.
            var returnValue = new List<RuleOutcome> {this};
            returnValue.AddRange(FetchDetailsRecursive(this));
            return returnValue;
        }

        private IEnumerable<RuleOutcome> FetchDetailsRecursive(RuleOutcome ruleOutcome)
        {
            var returnValue = new List<RuleOutcome>();

            // A null OutcomeDetails on any node throws here.
            foreach (var detail in ruleOutcome.OutcomeDetails)
            {
                returnValue.Add(detail);
                returnValue.AddRange(FetchDetailsRecursive(detail));
            }

            return returnValue;
        }

        private static readonly IEqualityComparer<RuleOutcome> EqualityComparerInstance = new RuleOutComeEqualityComparer();

        public static IEqualityComparer<RuleOutcome> EqualityComparer
        {
            get { return EqualityComparerInstance; }
        }

        /// <summary>
        /// Equality looks at Passed, Message, Code and the run-time type. Key and OutcomeDetails
        /// are ignored, so two key outcomes of the same type with different keys compare equal.
        /// </summary>
        private sealed class RuleOutComeEqualityComparer : IEqualityComparer<RuleOutcome>
        {
            public bool Equals(RuleOutcome x, RuleOutcome y)
            {
                if (ReferenceEquals(x, y)) return true;
                if (ReferenceEquals(x, null)) return false;
                if (ReferenceEquals(y, null)) return false;
                if (x.GetType() != y.GetType()) return false;
                return x.Passed.Equals(y.Passed) && string.Equals(x.Message, y.Message) && string.Equals(x.Code, y.Code);
            }

            public int GetHashCode(RuleOutcome obj)
            {
                unchecked
                {
                    int hashCode = obj.Passed.GetHashCode();
                    // 397 is an odd prime multiplier, and the arithmetic is unchecked so it may
                    // overflow. A null field hashes as 0, which matches string.Equals treating two
                    // nulls as equal.
                    hashCode = (hashCode*397) ^ (obj.Message != null ? obj.Message.GetHashCode() : 0);
                    hashCode = (hashCode*397) ^ (obj.Code != null ? obj.Code.GetHashCode() : 0);
                    return hashCode;
                }
            }
        }
    }
}
