namespace Foundation.Specification.Summaries
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Entity validation summary.
    /// </summary>
    public class EntityValidationSummary : IEntityValidationSummary
    {
        /// <summary>
        /// True caso todas as regras tenham sido validadas com sucesso.
        /// </summary>
        public Boolean Passed { get; private set; }

        /// <summary>
        /// Coleção de PropertyValidationSummary. Cada PropertyValidationSummary ira
        /// conter todos os detalhes de validação para uma propriedade.
        /// </summary>
        /// <value>The properties summaries.</value>
        public IEnumerable<PropertyValidationSummary> PropertySummaries { get; private set; }

        /// <summary>
        /// Gets the class summaries.
        /// </summary>
        /// <value>The class summaries.</value>
        public IEnumerable<ClassValidationSummary> ClassSummaries { get; private set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="Foundation.Specification.Summaries.EntityValidationSummary"/> class.
        /// </summary>
        /// <param name="passed">If set to <c>true</c> passed.</param>
        /// <param name="propertiesSummaries">Properties summaries.</param>
        /// <param name="classSummaries">Class summaries.</param>
        public EntityValidationSummary(Boolean passed, IEnumerable<PropertyValidationSummary> propertiesSummaries, IEnumerable<ClassValidationSummary> classSummaries)
        {
            // Passed is stored as given and is not recomputed from the collections.
            Passed = passed;
            PropertySummaries = propertiesSummaries;
            ClassSummaries = classSummaries;
        }
    }
}
