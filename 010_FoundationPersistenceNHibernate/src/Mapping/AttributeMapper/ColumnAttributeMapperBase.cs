/*
 * Provides the fallthrough for the chain of column-attribute mappers. Subclasses handle their own
 * key and otherwise call base.Map, which passes the key on to the next mapper.
 */
using System;
using FluentNHibernate.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping.AttributeMapper
{
    internal class ColumnAttributeMapperBase : IColumnAttributeMapper
    {
        private readonly IColumnAttributeMapper _siblingMapper;

        public ColumnAttributeMapperBase(IColumnAttributeMapper siblingMapper)
        {
            _siblingMapper = siblingMapper;
        }

        #region IColumnAttributeMapper Members

        public virtual void Map(PropertyPart propertyPart, string keyName, object value)
        {
            // With no next mapper the key is unsupported, so mapping stops with an
            // ApplicationException naming the key instead of ignoring it.
            if (_siblingMapper != null)
            {
                _siblingMapper.Map(propertyPart, keyName, value);
            }
            else
            {
                throw new ApplicationException(string.Format("O atributo {0} não é suportado pelo mapeamento.", keyName));
            }
        } 

        #endregion
    }
}
