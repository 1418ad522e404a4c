/*
 * Per-property mapping options: an inverse property name and a lazy-loading switch.
 */
using Foundation.Core.Utilities;

namespace Foundation.Persistence.Mapping
{
    public class FieldOptions
    {
        public string InversePropertyName { get; set; }

        public bool DisableLazyLoading { get; set; }
    }
}
