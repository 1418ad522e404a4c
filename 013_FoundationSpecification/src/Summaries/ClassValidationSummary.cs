namespace Foundation.Specification.Summaries
{
    /// <summary>
    /// Class validation summary.
    /// </summary>
    public class ClassValidationSummary
    {
        /// <summary>
        /// Gets the passed.
        /// </summary>
        /// <value>The passed.</value>
        public bool Passed { get; private set; }

        /// <summary>
        /// Gets the code.
        /// </summary>
        public string Code { get; set; }

        /// <summary>
        /// Gets the messagem validação de classe.
        /// </summary>
        /// <value>The message.</value>
        public string Message { get; private set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="Foundation.Specification.Summaries.ClassValidationSummary"/> class.
        /// </summary>
        /// <param name="passed">If set to <c>true</c> passed.</param>
        /// <param name="message">Message.</param>
        /// <param name="code">Code.</param>
        public ClassValidationSummary(bool passed, string message, string code)
        {
            Passed = passed;
            // Code stays publicly settable while Passed and Message are fixed at construction.
            Message = message;
            Code = code;
        }

    }
}
