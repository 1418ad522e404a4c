/*
 * Applies one keyed attribute value to a Fluent NHibernate property mapping.
 */
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
	public interface IColumnAttributeMapper
	{
		void Map(PropertyPart propertyPart, string keyName, object value);
	}
}
