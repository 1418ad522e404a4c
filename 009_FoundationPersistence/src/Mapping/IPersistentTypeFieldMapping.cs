/*
 * Field-level mapping handle that accepts named attribute values of any type.
 */
namespace Foundation.Persistence.Mapping
{
    public interface IPersistentTypeFieldMapping
    {
        void SetAttribute<T>(string attributeName, T value);
    }
}
