/*
 * Checks a decimal against a precision and scale limit, and exposes those limits as metadata
 * through IDecimalPrecisionProvider.
 */
using System;
using Foundation.Core.Utilities;
using Foundation.Specification.Metadata;

namespace Foundation.Specification.RuleEngine.ConcreteRules
{
    internal class DecimalPrecisionRule<T> : RuleComponent<T, decimal>, IDecimalPrecisionProvider
    {
        private const byte DefaultScale = 2;
        private readonly byte _ruleScale;
        private readonly byte _rulePrecision;

        /// <summary>
        /// This form uses a scale of 2, so precision must be at least 3 to pass the constructor
        /// checks.
        /// </summary>
        public DecimalPrecisionRule(byte precision) : this(precision, DefaultScale) {}

        public DecimalPrecisionRule(byte precision, byte scale)
        {
            Contract.Requires<ArgumentNullException>(scale > 0, "O valor de Scale definido deve ser maior que 0.");
            Contract.Requires<ArgumentException>(precision > scale, "O valor de Precision definido deve ser maior que o valor de Scale.");

            _ruleScale = scale;
            _rulePrecision = precision;
            // The default message is formatted once here with the limits. Validate formats Message
            // again, so a custom message may use {0} for precision, {1} for scale and {2} for the
            // value.
            Message =
                string.Format("O valor informado deve ter um precision de até '{0}' e scale de até '{1}' casas decimais.",
                              _rulePrecision,
                              _ruleScale);
        }
        public override RuleOutcome Validate(decimal objectToValidate)
        {
            var valuePrecision = objectToValidate.GetPrecision();
            // Example with limits 5 and 2: a value reporting precision 5 and scale 1 fails,
            // because its scale fits but 5 − 1 = 4 exceeds 5 − 2 = 3. A value reporting precision
            // 5 and scale 2 passes.
            var valueScale = objectToValidate.GetScale();
            // Both the scale and the integer digits must fit, which also keeps the precision within its limit.
            var passed = valueScale <= _ruleScale && valuePrecision - valueScale <= _rulePrecision - _ruleScale;
            var message = string.Format(Message,
                                        _rulePrecision,
                                        _ruleScale,
                                        objectToValidate);

            return BuildOutcome(passed, message);
        }

        public byte GetPrecision()
        {
            return _rulePrecision;
        }

        public byte GetScale()
        {
            return _ruleScale;
        }

        public string GetAttributeType()
        {
            return "DecimalPrecisionScale";
        }
    }
}
