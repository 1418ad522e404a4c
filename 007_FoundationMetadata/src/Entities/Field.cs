using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities
{
    using System;

    /// <summary>
    /// Classe base para os campos de uma entidade.
    /// </summary>
    public abstract class Field
    {
        #region Methods

        /// <summary>
        /// Retorna o tipo de dados do campo.
        /// </summary>
        /// <returns> Um System.Type com o tipo de dados do campo. </returns>
        public abstract Type GetDataType();

        #endregion

        #region Properties

        /// <summary>
        /// Nome do campo.
        /// </summary>
        public string Name { get; private set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Protected constructor for derived classes.
        /// </summary>
        /// <param name="name">
        /// Nome do campo.
        /// </param>
        protected Field(string name)
        {
            // An empty name is rejected too, not only null, so every field always has a usable
            // name.
            Contract.Requires<ArgumentNullException>(!string.IsNullOrEmpty(name), "name");
            Name = name;
        }

        #endregion
    }
}
