/*
 * Checks the dependency names declared by property specifications. VerifyDependencies throws when
 * a property lists itself, or lists a name that no property specification carries.
 * PropertyContainsUnevaluatedDependencies tells whether any of a property's dependencies has no
 * summary in a given set.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Specification.Exceptions;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification
{
    internal class DependencyHandler<T> : IDependencyHandler<T>
    {
        public void VerifyDependencies(IList<IPropertySpecificationHandler<T>> propertiesSpecifications)
        {
            IEnumerable<IPropertySpecificationHandler<T>> propertiesWithDependencies = propertiesSpecifications.Where(x => x.Dependencies.Count > 0);

            foreach (IPropertySpecificationHandler<T> property in propertiesWithDependencies)
            {
                // Checks only whether the property names itself among its own dependencies.
                if (property.Dependencies.Any(x => x == property.PropertyName))
                {
                    throw new CyclicalDependencyException(property.PropertyName, typeof(T).Name);
                }

                if (!RequiredPropertyHasBeenSpecified(property, propertiesSpecifications))
                {
                    // The exception names the first dependency, in declared order, that matches no
                    // specified property name.
                    throw new MissingDependencySpecificationException(property.PropertyName, property.Dependencies.First(dependencyName => !propertiesSpecifications.Any(y => y.PropertyName == dependencyName)), typeof (T).Name);
                }
            }
        }

        private bool RequiredPropertyHasBeenSpecified(IPropertySpecificationHandler<T> property, IEnumerable<IPropertySpecificationHandler<T>> propertiesSpecifications)
        {
            return property.Dependencies.All(dependencyName => propertiesSpecifications.Any(y => y.PropertyName == dependencyName));
        }

        public bool PropertyContainsUnevaluatedDependencies(IPropertySpecificationHandler<T> property, IEnumerable<PropertyValidationSummary> summaries)
        {
            // Names are compared by exact string equality. An empty summary set makes any property
            // with dependencies report true.
            return property.Dependencies
                .Any(dependencyName => summaries.FirstOrDefault(y => y.PropertyName == dependencyName) == null);
        }
    }
}
