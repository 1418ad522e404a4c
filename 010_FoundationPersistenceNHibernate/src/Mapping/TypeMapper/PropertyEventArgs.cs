/*
 * Carries the property part that MapProperty created to CreatedPropertyPart handlers.
 */
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal class PropertyEventArgs
    {
        public PropertyPart PropertyPart { get; set; }
    }
}
