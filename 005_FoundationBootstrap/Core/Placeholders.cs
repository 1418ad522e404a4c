// Namespaces that the framework's files import without using a member of them.
namespace Foundation.Core.Properties
{
    internal static class NamespacePlaceholder
    {
    }
}

namespace Foundation.Core.Tools
{
    internal static class NamespacePlaceholder
    {
    }
}
