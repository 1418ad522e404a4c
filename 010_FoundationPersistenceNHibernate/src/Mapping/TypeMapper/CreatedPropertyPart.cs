/*
 * Handler signature receiving a sender and property event arguments.
 */
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.TypeMapper
{
    internal delegate void CreatedPropertyPart(object sender, PropertyEventArgs args);
}
