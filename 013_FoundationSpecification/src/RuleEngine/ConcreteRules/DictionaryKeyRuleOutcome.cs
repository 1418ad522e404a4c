/*
 * A RuleOutcome that also records the dictionary key it was produced for. Each constructor passes
 * its other arguments unchanged to the matching RuleOutcome constructor and then sets Key, so
 * every outcome can be traced back to its entry.
 */
using System.Collections.Generic;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    public class DictionaryKeyRuleOutcome<TKey> : RuleOutcome
    {
        public TKey Key { get; private set; }

        public DictionaryKeyRuleOutcome(TKey key, bool passed)
            : base(passed)
        {
            Key = key;
        }

        public DictionaryKeyRuleOutcome(TKey key, bool passed, IList<RuleOutcome> outcomeDetails)
            : base(passed, outcomeDetails)
        {
            Key = key;
        }

        public DictionaryKeyRuleOutcome(TKey key, bool passed, string code, string message)
            : base(passed, code, message)
        {
            Key = key;
        }

        public DictionaryKeyRuleOutcome(TKey key, bool passed, string code, string message, IList<RuleOutcome> outcomeDetails)
            : base(passed, code, message, outcomeDetails)
        {
            Key = key;
        }
    }
}
