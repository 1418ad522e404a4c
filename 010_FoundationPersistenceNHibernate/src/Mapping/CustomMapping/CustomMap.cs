/*
 * Offers a mapping surface for entity T over a FluentNHibernate ClassMap<T> that it creates and
 * owns. Each mapping method forwards to that ClassMap and wraps the returned fluent part in the
 * same-named wrapper from this namespace, so further configuration also lands on the ClassMap. The
 * constructor hands the same ClassMap to a MappingProvider as its NativeMapping, which is how
 * everything configured here reaches the code that reads MappingProvider. Table, Where and the
 * component wrappers that only offer ColumnPrefix return nothing or a narrow wrapper, so those
 * chains end early.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using FluentNHibernate.Mapping;
using Foundation.Core.Tools;
using Foundation.Metadata.Entities.Persistence;

namespace Foundation.Persistence.NHibernate.Mapping.CustomMapping
{
    /// <summary>
    /// The class constraint restricts T to reference types.
    /// </summary>
    public class CustomMap<T> : IBaseMapping
        where T : class 
    {
        /// <summary>
        /// Created once per instance and shared with MappingProvider; the methods here only add to
        /// it.
        /// </summary>
        private readonly ClassMap<T> _nativeMapping;

        public Persistence.Mapping.IMappingProvider MappingProvider { get; private set; }

        public CustomMap()
        {
            _nativeMapping = new ClassMap<T>();
            // The provider is built for typeof(T) and receives this instance's ClassMap, so both
            // are created together in the constructor, before any mapping call.
            MappingProvider = new MappingProvider(typeof (T)){NativeMapping = _nativeMapping};
        }

        public void Table(string tableName)
        {
            _nativeMapping.Table(tableName);
        }

        /// <summary>
        /// The Id overloads return an IdentityPart wrapper whose GeneratedBy and column settings
        /// apply to this map's identifier.
        /// </summary>
        public IdentityPart Id(Expression<Func<T, object>> memberExpression)
        {
            var idPart = _nativeMapping.Id(memberExpression);
            return new IdentityPart(idPart);
        }

        public IdentityPart Id(Expression<Func<T, object>> memberExpression, string column)
        {
            var idPart = _nativeMapping.Id(memberExpression, column);
            return new IdentityPart(idPart);
        }

        public CompositeIdentityPart<T> CompositeId()
        {
            var compositeIdPart = _nativeMapping.CompositeId();
            return new CompositeIdentityPart<T>(compositeIdPart);
        }

        /// <summary>
        /// The composite key lives in a member of type TId selected by memberExpression, so the
        /// returned wrapper is typed on TId rather than T.
        /// </summary>
        public CompositeIdentityPart<TId> CompositeId<TId>(Expression<Func<T, TId>> memberExpression)
        {
            var compositeIdPart = _nativeMapping.CompositeId(memberExpression);
            return new CompositeIdentityPart<TId>(compositeIdPart);
        }

        /// <summary>
        /// Returns a wrapper on the fluent property part; the columnName overload names the column.
        /// </summary>
        public PropertyPart Map(Expression<Func<T, object>> memberExpression)
        {
            var propertyPart = _nativeMapping.Map(memberExpression);
            return new PropertyPart(propertyPart);
        }

        public PropertyPart Map(Expression<Func<T, object>> memberExpression, string columnName)
        {
            var propertyPart = _nativeMapping.Map(memberExpression, columnName);
            return new PropertyPart(propertyPart);
        }

        public ManyToOnePart<TOther> References<TOther>(Expression<Func<T, TOther>> memberExpression)
        {
            var manyToOnePart = _nativeMapping.References(memberExpression);
            return new ManyToOnePart<TOther>(manyToOnePart);
        }

        public ManyToOnePart<TOther> References<TOther>(Expression<Func<T, TOther>> memberExpression, string columnName)
        {
            var manyToOnePart = _nativeMapping.References(memberExpression, columnName);
            return new ManyToOnePart<TOther>(manyToOnePart);
        }

        public OneToOnePart<TOther> HasOne<TOther>(Expression<Func<T, TOther>> memberExpression)
        {
            var oneToOnePart = _nativeMapping.HasOne(memberExpression);
            return new OneToOnePart<TOther>(oneToOnePart);
        }

        /// <summary>
        /// Virtual, unlike the other members, so a subclass may change how a reference component is
        /// mapped.
        /// </summary>
        public virtual ReferenceComponentPart<TComponent> Component<TComponent>(Expression<Func<T, TComponent>> member)
        {
            var referenceComponentPart = _nativeMapping.Component(member);
            return new ReferenceComponentPart<TComponent>(referenceComponentPart);
        }

        public ComponentPart<TComponent> Component<TComponent>(Expression<Func<T, TComponent>> expression, Action<ComponentPart<TComponent>> action) 
        {
            // Adapts the caller's action over the wrapper to the fluent action signature. Each
            // time fluent invokes it, the fluent part is wrapped and passed to the caller's
            // action.
            Action<FluentNHibernate.Mapping.ComponentPart<TComponent>> customAction = fluentCp =>
            {
                var cp = new ComponentPart<TComponent>(fluentCp);
                action(cp);
            };

            var componentPart = _nativeMapping.Component(expression, customAction);
            return new ComponentPart<TComponent>(componentPart);
        }

        /// <summary>
        /// For HasMany and HasManyToMany the selector must return IEnumerable&lt;TChild&gt;, and
        /// TChild types the returned wrapper.
        /// </summary>
        public OneToManyPart<TChild> HasMany<TChild>(Expression<Func<T, IEnumerable<TChild>>> memberExpression)
        {
            var oneToManyPart = _nativeMapping.HasMany(memberExpression);
            return new OneToManyPart<TChild>(oneToManyPart);
        }

        public ManyToManyPart<TChild> HasManyToMany<TChild>(Expression<Func<T, IEnumerable<TChild>>> memberExpression)
        {
            var manyToManyPart = _nativeMapping.HasManyToMany(memberExpression);
            return new ManyToManyPart<TChild>(manyToManyPart);
        }

        /// <summary>
        /// The SQL fragment is passed to the class mapping unchanged.
        /// </summary>
        public void Where(string where)
        {
            _nativeMapping.Where(where);
        }
    }
}
