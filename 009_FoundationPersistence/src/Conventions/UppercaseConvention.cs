/*
 * Uppercases the whole name using the current culture's casing rules.
 */
namespace Foundation.Persistence.Conventions
{
    internal class UppercaseConvention : IPersistenceNameConvention
    {
        public string Apply(string name)
        {
            return name.ToUpper();
        }
    }
}
