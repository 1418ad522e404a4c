/*
 * Builds the Fluent NHibernate mapping of one entity type, one property at a time. The constructor
 * takes the ClassMap from the mapping provider and creates a column type mapper over it. It
 * subscribes to the mapper's property-created event so the latest PropertyPart is stored in a
 * field. MapProperty finds the property type by reflection and invokes the private generic
 * overload, which builds a property expression and hands it to the column type mapper. The event
 * fired during that call sets the PropertyPart that the returned field mapping wraps, so calls are
 * meant to run one after another.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Collections.Generic;

using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;

using FluentNHibernate.Mapping;

using Foundation.Persistence.NHibernate.Mapping.AttributeMapper;

namespace Foundation.Persistence.NHibernate.Mapping
{
    internal class PersistentTypeMapping<TEntity> : IPersistentTypeMapping<TEntity>
    {
        #region Fields

        /// <summary>
        /// Set once by CreateColumnTypeMapper during construction.
        /// </summary>
        private TypeMapper.IColumnTypeMapper<TEntity> _columnTypeMapper;
        private readonly IColumnAttributeMapper _columnAttributeMapper;
        /// <summary>
        /// Overwritten by the mapper's CreatedPropertyPart event, so it holds the part of the most
        /// recently mapped property. It is null before any property is mapped.
        /// </summary>
        private PropertyPart _propertyPart;

        #endregion

        #region Constructors

        /// <summary>
        /// Inicializa uma instância de <see cref="PersistentTypeMapping{TEntity}"/>.
        /// </summary>
        /// <param name="provider">Provedor de mapeamento.</param>
        /// <param name="conventions">Convenções de mapeamento utilizadas.</param>
        /// <param name="otherPersistentTypes">Tipos persistênsiveis envolvidos na configuração.</param>
        public PersistentTypeMapping(IMappingProvider provider, MappingConventions conventions, IEnumerable<Type> otherPersistentTypes, IColumnAttributeMapper columnAttributeMapper)
        {
            Contract.Requires<ArgumentNullException>(provider != null, "provider");
            Contract.Requires<ArgumentNullException>(conventions != null, "conventions");
            Contract.Requires<ArgumentNullException>(otherPersistentTypes != null, "otherPersistentTypes");
            Contract.Requires<ArgumentNullException>(columnAttributeMapper != null, "columnAttributeMapper");

            // The sequence is copied so it can be checked for emptiness. An empty sequence raises
            // ArgumentException.
            IList<Type> otherPersistentTypeList = new List<Type>(otherPersistentTypes);
            Contract.Requires<ArgumentException>(otherPersistentTypeList.Any(), "otherPersistentTypes");

            this.MappingProvider = provider;
            this.Conventions = conventions;
            // Cria o mapeador de colunas.
            this.CreateColumnTypeMapper(otherPersistentTypes, conventions);
            _columnAttributeMapper = columnAttributeMapper;
        }
        
        #endregion

        #region IPersistentTypeMapping<TEntity> Members

        public System.Type PersistentType
        {
            get { return typeof(TEntity); }
        }

        public IMappingProvider MappingProvider { get; private set; }
        public MappingConventions Conventions { get; private set; }

        public IPersistentTypeFieldMapping MapProperty(string propertyName, FieldOptions fieldOptions)
        {
            Contract.Requires<ArgumentNullException>(propertyName != null, "propertyName");

            try 
	        {	        
		        // Determina o tipo da propriedade.
                Type propertyType = typeof(TEntity).GetProperty(propertyName).PropertyType;
                // Determina a informação do método (não público) que realiza o mapeamento.
                MethodInfo mapMethod = typeof(PersistentTypeMapping<TEntity>)
                    .GetMethod("MapProperty", BindingFlags.NonPublic | BindingFlags.Instance)
                    .MakeGenericMethod(propertyType);
                // Invoca o método definido para mapeamento de uma propriedade.
                mapMethod.Invoke(this, new object[] { propertyName, fieldOptions });
	        }
	        catch (TargetInvocationException ex)
	        {
		        // Reflection wraps exceptions from the invoked method in
		        // TargetInvocationException. Rethrowing the inner exception lets callers see the
		        // mapper's own exception type.
		        throw ex.InnerException;
	        }

            // _propertyPart was set by the CreatedPropertyPart handler during the Map call just
            // invoked.
            return new PersistentTypeFieldMapping(_columnAttributeMapper, _propertyPart);
        } 
        
        #endregion

        #region Methods

        private void CreateColumnTypeMapper(IEnumerable<Type> otherPersistentTypes, MappingConventions conventions)
        {
            // The as cast gives null if the provider's native mapping is not a ClassMap of this
            // entity type.
            ClassMap<TEntity> rootClass = this.MappingProvider.NativeMapping as ClassMap<TEntity>;
            TypeMapper.ColumnTypeMapper<TEntity> mapper =
                new TypeMapper.ColumnTypeMapper<TEntity>(otherPersistentTypes, conventions, rootClass);
            // Armazena o acesso para a propriedade criada.
            mapper.CreatedPropertyPart +=
                (object sender, TypeMapper.PropertyEventArgs args) =>
                {
                    _propertyPart = args.PropertyPart;
                };
            // Carrega informações de mapeamento.
            mapper.LoadMappers();
            _columnTypeMapper = mapper;
        }

        private void MapProperty<TProperty>(string propertyName, FieldOptions fieldOptions)
        {
            // Retorna uma expressão de propriedade.
            // É similar a usar o 'lambda' e operador 'MemberAccess'.
            Expression<Func<TEntity, TProperty>> propertyExpression
                = ExpressionUtility.MakePropertyExpression<TEntity, TProperty>(propertyName);
            _columnTypeMapper.Map(propertyExpression, fieldOptions);
        } 
        
        #endregion
    }
}
