// The namespace Foundation.Metadata.Entities.Configuration, which the NHibernate schema imports without
// using a member of it.
namespace Foundation.Metadata.Entities.Configuration
{
    internal static class NamespacePlaceholder
    {
    }
}
