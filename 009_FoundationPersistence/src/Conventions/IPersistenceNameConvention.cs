/*
 * Contract for turning a name into its persistence form via Apply.
 */
namespace Foundation.Persistence.Conventions
{
    public interface IPersistenceNameConvention
    {
        string Apply(string name);
    }
}
