using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Foundation.Core;
using Foundation.Core.Utilities;
using Foundation.Persistence.Mapping;

namespace Foundation.Metadata.Entities.Persistence
{
    /// <summary>
    /// Gives access to the entity definition that a mapping configures.
    /// </summary>
    public interface IMapping
    {
        EntityDefinition Entity { get; }
    }

    /// <summary>
    /// Exposes the mapping provider behind a custom mapping; EntityDefinition.CustomMapping holds
    /// this type.
    /// </summary>
    public interface IBaseMapping
    {
        IMappingProvider MappingProvider { get; }
    }

    /// <summary>
    /// Fluent mapping for one entity type. Each call returns a builder, so settings can be chained.
    /// </summary>
    public interface IMapping<TEntity> : IMapping where TEntity : class
    {
        // Relacionamentos 1 para N
        IMultipleRelationMapping<TEntity, TProperty> HasMany<TProperty>(Expression<Func<TEntity, IEnumerable<TProperty>>> relation) where TProperty : class;

        // Relacionamentos 1 para 1
        ISingleRelationMapping<TEntity, TProperty> HasOne<TProperty>(Expression<Func<TEntity, TProperty>> relation) where TProperty : class;

        /// <summary>
        /// Sets the schema name for the entity's storage. EntityDefinition defaults it to "dbo"
        /// when this is not called.
        /// </summary>
        IMapping<TEntity> DatabaseSchema(string name);


    }

    /// <summary>
    /// Entry point for attaching a mapping configuration to an entity definition.
    /// </summary>
    public interface IPersistentEntityDefinition<TEntity> where TEntity : class
    {
        /// <summary>
        /// Runs the callback against the mapping and returns this instance, so calls can be
        /// chained.
        /// </summary>
        IPersistentEntityDefinition<TEntity> Mapping(System.Action<IMapping<TEntity>> config);
    }

    /// <summary>
    /// Configures one single-valued relation between a main entity and a child entity.
    /// </summary>
    public interface ISingleRelationMapping<TMainEntity, TChildEntity> where TChildEntity : class
    {
        /// <summary>
        /// Faz com que o relacionamento seja bidirecional, de forma que não 
        /// é preciso alterar os dois lados
        /// </summary>
        /// <param name="relation"></param>
        /// <returns></returns>
        ISingleRelationMapping<TMainEntity, TChildEntity> Inverse(Expression<Func<TChildEntity, TMainEntity>> relation);

        // Igual ao "joined-subclass" com "outer-join" no Hibernate
        ISingleRelationMapping<TMainEntity, TChildEntity> NotLazyLoad();
    }
}
