/*
 * Opens NHibernate QueryOver queries from a repository and, when the root type is a
 * bounded-context type, projects each row into the concrete type that IsBoundedContext reports.
 * Both public overloads read the NHibernateSession out of the concrete Repository by reflection,
 * start a native QueryOver and pass it through the private QueryOver filter. That filter either
 * returns the query unchanged or adds a select list from GetProjection plus an AliasToBean
 * transformer, so results come back as instances of the concrete type.
 */
using System;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Core;
using Foundation.Core.Utilities;
using Foundation.Metadata;
using NHibernate;
using NHibernate.Criterion;
using NHibernate.Criterion.Lambda;
using NHibernate.Transform;
using Expression = System.Linq.Expressions.Expression;

namespace Foundation.Persistence.NHibernate
{
    public static class QueryOverExtensions
    {
        public static IQueryOver<TRoot, TRoot> QueryOver<TRoot>(this IRepository repository) where TRoot : class
        {
            var session = GetSession(repository);

            var queryOver = session.NativeSession.QueryOver<TRoot>();

            return queryOver.QueryOver();
        }

        public static IQueryOver<TRoot, TRoot> QueryOver<TRoot>(this IRepository repository, Expression<Func<TRoot>> alias) where TRoot : class
        {
            var session = GetSession(repository);

            var queryOver = session.NativeSession.QueryOver(alias);

            return queryOver.QueryOver();
        }

        private static IQueryOver<TRoot, TRoot> QueryOver<TRoot>(this IQueryOver<TRoot, TRoot> queryOver) where TRoot : class
        {
            Type target;

            // Any other root type gets the plain query back untouched.
            if (typeof(TRoot).IsBoundedContext(out target))
            {
                queryOver = ProjectToInterface(queryOver, target);
            }

            return queryOver;
        }

        private static NHibernateSession GetSession(IRepository repository)
        {
            // Throws InvalidCastException for any IRepository that is not a Repository; the
            // session is looked up by the field name "_session", so that name must match the
            // Repository field.
            var concreteRepository = (Repository)repository;

            var sessionField = concreteRepository.GetPrivateField("_session");

            return (NHibernateSession)sessionField.GetValue(concreteRepository);
        }

        private static IQueryOver<TRoot, TRoot> ProjectToInterface<TRoot>(IQueryOver<TRoot, TRoot> queryOver, Type concreteType) where TRoot : class
        {
            // AliasToBean creates concreteType instances and sets the members whose names match
            // the projection aliases, so each alias has to name a settable member of concreteType.
            return queryOver.SelectList(list => list.GetProjection<TRoot>(concreteType))
                .TransformUsing(Transformers.AliasToBean(concreteType));
        }

        private static QueryOverProjectionBuilder<T> GetProjection<T>(this QueryOverProjectionBuilder<T> list, Type concreteType)
        {
            var target = Expression.Parameter(typeof(T));
            // Typed null constant: the alias lambdas built on it are only read for their member
            // names, not run, so the null is never dereferenced.
            var constant = Expression.Constant(null, concreteType);
            
            // Example: if T declares Name and Code, this adds x => (object)x.Name aliased to
            // concreteType's Name and x => (object)x.Code aliased to Code; a property missing on
            // concreteType makes PropertyOrField throw.
            foreach (var property in typeof(T).GetProperties())
            {
                var source = Expression.Property(target, property);

                // Boxing to object lets value-type properties fit the Func<T, object> shape that
                // Select takes.
                var select = Expression.Lambda<Func<T, object>>(Expression.Convert(source, typeof(object)), target);

                var convert = BuildConvertExpression(constant, property.Name, typeof(object));
                var selectAlias = Expression.Lambda<Func<object>>(convert);

                list = list.Select(select).WithAlias(selectAlias);
            }

            {
                // Add ID for bounded context

                var target2 = Expression.Parameter(typeof(IBoundedContext));

                // The ID selection is built through IBoundedContext and aliased to concreteType's
                // ID, so concreteType needs an ID member.
                var convert1 = BuildConvertExpression(target2, "ID", typeof(object));
                var select = Expression.Lambda<Func<T, object>>(convert1, target);

                var convert2 = BuildConvertExpression(constant, "ID", typeof(object));

                var selectAlias = Expression.Lambda<Func<object>>(convert2);
                list = list.Select(select).WithAlias(selectAlias);

                return list;
            }
        }

        private static UnaryExpression BuildConvertExpression(Expression constantExpression, string propertyName, Type propertyType)
        {
            return Expression.Convert(Expression.PropertyOrField(constantExpression, propertyName), propertyType);
        }                
    }
}
