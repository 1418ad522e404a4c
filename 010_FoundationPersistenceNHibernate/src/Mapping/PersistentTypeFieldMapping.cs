/*
 * Wraps one Fluent NHibernate property mapping so callers can set column attributes by name. Each
 * SetAttribute call validates the name and hands the property part, the name and the value to the
 * shared column attribute mapper.
 */
using System;
using System.Text.RegularExpressions;


using FluentNHibernate.Mapping;


using Foundation.Core.Utilities;

using Foundation.Persistence.Mapping;


namespace Foundation.Persistence.NHibernate.Mapping
{
    internal class PersistentTypeFieldMapping : IPersistentTypeFieldMapping
    {
        #region Fields

        private readonly PropertyPart _propertyPart;
        private readonly AttributeMapper.IColumnAttributeMapper _columnAttributeMapper;

        #endregion

        #region Constructors

        public PersistentTypeFieldMapping(AttributeMapper.IColumnAttributeMapper columnAttributeMapper, PropertyPart part)
        {
            _propertyPart = part;
            _columnAttributeMapper = columnAttributeMapper;
        }
        
        #endregion

        #region IPersistentTypeFieldMapping Members

        /// <summary>
        /// The name is trimmed before validation, so " Length " is accepted as "Length". Only ASCII
        /// letters match the pattern, so names like "max_len" or "Length2" raise ArgumentException.
        /// </summary>
        public void SetAttribute<T>(string attributeName, T value)
        {
            // Identificador da propriedade.
            string name = attributeName.Trim();
            // Verifica se o identificador é válido.
            Contract.Requires<ArgumentNullException>(!string.IsNullOrWhiteSpace(name), "attributeName");
            // Verifica se a identificador é válida.
            Contract.Requires<ArgumentException>(Regex.IsMatch(name, @"^[a-zA-Z]+$"));
            //
            _columnAttributeMapper.Map(_propertyPart, name, value);
        }
        
        #endregion
    }
}
