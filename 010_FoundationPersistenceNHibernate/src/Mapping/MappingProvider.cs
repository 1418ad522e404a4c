/*
 * Keeps the persistent entity type and lazily supplies a Fluent NHibernate ClassMap for it. The
 * first read of NativeMapping builds ClassMap<T> for that type by reflection and keeps it. Later
 * readers, such as the code that adds property maps and the schema that registers the mapping,
 * share that one instance unless the setter replaces it.
 */
using System;

using FluentNHibernate.Mapping;

using Map = FluentNHibernate.Mapping;

using Foundation.Core.Utilities;

using Foundation.Persistence.Mapping;

namespace Foundation.Persistence.NHibernate.Mapping
{
    internal class MappingProvider : IMappingProvider
    {
        #region Fields

        private Type _persistentType;
        private object _nativeMapping;            

        #endregion

        #region Constructors

        public MappingProvider(Type persistentType)
        {
            Contract.Requires<ArgumentNullException>(persistentType != null, "persistentType");

            this.PersistentType = persistentType;
        }
        
        #endregion

        #region IMappingProvider Members

        public Type PersistentType
        {
            get { return _persistentType; }
            private set{ _persistentType = value; }
        }

        public object NativeMapping
        {
            get
            {
                // Null means the map has not been built yet or was cleared through the setter.
                // Assigning null makes the next read create a fresh, empty ClassMap.
                if (_nativeMapping == null)
                {
                    Type classMapType =
                        typeof(ClassMap<>).MakeGenericType(this.PersistentType);
                
                    // Cria o instância de 'ClassMap<PersistentType>'.
                    FluentNHibernate.IMappingProvider nativeMapping = Activator.CreateInstance(classMapType) as FluentNHibernate.IMappingProvider;
                    _nativeMapping = nativeMapping;
                }
                return _nativeMapping;
            }
            set
            {
                _nativeMapping = value;
            }
        }
        
        #endregion
    }
}
