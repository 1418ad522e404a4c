using System;

namespace Foundation.Persistence
{
    using System.Collections.Generic;

    /// <summary>
    /// Representação de um schema de persistência que mantém uma
    /// lista de todas as entidades mapeadas para criar uma sessão.
    /// </summary>
    public abstract class TypeListPersistenceSchema : PersistenceSchema
    {    
        /// <summary>
        /// Lista de tipos de entidades que fazem parte do schema.
        /// </summary>
        public IList<Type> Types { get; set; }           
        
        /// <summary>
        /// Construtor
        /// </summary>
        protected TypeListPersistenceSchema()
        {
            // Starts empty so subclasses can append types without a null check.
            Types = new List<Type>();
        }
    }
}
