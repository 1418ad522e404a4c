// Namespaces that the domain's mapping files import without using a member of them.
namespace Foundation.Persistence.Metadata.Validation.Sets
{
    internal static class NamespacePlaceholder
    {
    }
}

namespace Foundation.Persistence.Metadata.Validation.Specification
{
    internal static class NamespacePlaceholder
    {
    }
}

namespace Foundation.Persistence.Metadata.Validation.Specification.RuleDefinitions
{
    internal static class NamespacePlaceholder
    {
    }
}
