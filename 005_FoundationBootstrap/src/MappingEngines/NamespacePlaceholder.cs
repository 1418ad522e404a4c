// The namespace Foundation.Bootstrap.MappingEngines, which the persistence mapping files import without
// using a member of it.
namespace Foundation.Bootstrap.MappingEngines
{
    internal static class NamespacePlaceholder
    {
    }
}
