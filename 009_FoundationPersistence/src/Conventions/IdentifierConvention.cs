/*
 * Maps the name id, in any letter case (Id, ID, id), to PKID and returns every other name
 * unchanged.
 */
namespace Foundation.Persistence.Conventions
{
    using System;

    public class IdentifierConvention : IPersistenceNameConvention
    {
        public string Apply(string name)
        {
            if (name.Equals("id", StringComparison.OrdinalIgnoreCase))
            {
                return "PKID";
            }

            return name;
        }
    }
}
