/*
 * Sets up eager fetching by reflection. MakeFetchStrategy walks the public properties of an entity
 * type and registers each entity or entity-collection property on the given strategy. With each
 * property it passes a compiled nested action from MakeNestedFetchExpression, which fetches that
 * child type's own entity properties. Property selectors come from
 * ExpressionUtility.MakePropertyExpression, closed over the entity and property types at run time.
 * Nesting stops at one level, because the nested builder never calls itself.
 */
using System.Reflection;

namespace Foundation.Persistence
{
    using Foundation.Core;
    using Foundation.Core.Utilities;

    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Linq.Expressions;

    /// <summary>
    /// Utilitário para geração de expressões para estratégias de fetch.
    /// </summary>
    public class FetchExpressionUtility
    {
        /// <summary>
        /// Realiza a configuração da estratégia de fetch antecipado para as entidades do tipo informado.
        /// </summary>
        /// <typeparam name="T">Tipo da entidade analisada.</typeparam>
        /// <param name="strategy">Estratégia de fetch.</param>
        /// <returns>Estratégia de fetch configurada.</returns>
        public static IFetchStrategy<T> MakeFetchStrategy<T>(IFetchStrategy<T> strategy) where T : EntityBase
        {
            if (strategy == null)
            {
                throw new ArgumentNullException("strategy");
            }
            
            foreach (PropertyInfo propertyInfo in typeof(T).GetProperties())
            {
                Type propertyType = propertyInfo.PropertyType;

                // The generic selector factory is closed for each property, so each call yields a
                // selector typed to that property. The selector is held as dynamic so the matching
                // Fetch or FetchMany overload is picked at run time.
                var expressionFetchMethod =
                    typeof(ExpressionUtility).GetMethod("MakePropertyExpression").MakeGenericMethod(typeof(T), propertyType);
                dynamic propertyExpression = expressionFetchMethod.Invoke(null, new object[] { propertyInfo.Name });
                // For a collection, the nested action is built for its first generic argument, so
                // IList<OrderItem> targets OrderItem. It is built for every property, and it comes
                // back null when the target type has no entity properties.
                dynamic childFetchStrategyExpression = typeof (FetchExpressionUtility).GetMethod("MakeNestedFetchExpression")
                                                                                      .MakeGenericMethod((propertyType.IsEntityCollection() ? propertyType.GetGenericArguments().First() : propertyType))
                                                                                      .Invoke(null, null);
                
                if (TypeExtensions.IsEntity(propertyType))
                {
                    // Without a nested action the single-argument overload is used, so a null
                    // child configuration is never passed to the strategy.
                    if (childFetchStrategyExpression != null)
                    {
                        strategy.Fetch(propertyExpression, childFetchStrategyExpression);
                    }
                    else
                    {
                        strategy.Fetch(propertyExpression);
                    }
                }

                if (TypeExtensions.IsEntityCollection(propertyType))
                {
                    if (childFetchStrategyExpression != null)
                    {
                        strategy.FetchMany(propertyExpression, childFetchStrategyExpression);
                    }
                    else
                    {
                        strategy.FetchMany(propertyExpression);
                    }
                }
            }

            return strategy;
        }

        /// <summary>
        /// Cria a expressão que configura o fetch antecipado de uma entidade.
        /// </summary>
        /// <typeparam name="T">Tipo da entidade.</typeparam>
        /// <returns>Expressão que configura o fetch antecipado da entidade informada.</returns>
        public static Action<INestedFetchStrategy<T>> MakeNestedFetchExpression<T>()
        {
            var type = typeof(T);
            var properties = type.GetProperties();

            // Null is returned when no property is an entity or an entity collection.
            // IEnumerable<EntityBase> also matches typed lists such as List<OrderItem> through
            // covariance, when the element type derives from EntityBase.
            if (properties.Any(x => typeof(EntityBase).IsAssignableFrom(x.PropertyType) || typeof(IEnumerable<EntityBase>).IsAssignableFrom(x.PropertyType)))
            {
                var childStrategyParameter = Expression.Parameter(typeof(INestedFetchStrategy<T>), "childStrategy");

                // Calls are chained: each Fetch or FetchMany is invoked on the previous call's
                // result, starting from the parameter. Two entity properties a and b therefore
                // give childStrategy.Fetch(a).FetchMany(b).
                Expression lambdaBody = childStrategyParameter;
                foreach (var item in properties)
                {
                    var expressionFetchMethod =
                        typeof(ExpressionUtility).GetMethod("MakePropertyExpression").MakeGenericMethod(type, item.PropertyType);
                    dynamic propertyExpression = expressionFetchMethod.Invoke(null, new object[] { item.Name });

                    if (item.PropertyType.IsEntity())
                    {
                        lambdaBody = Expression.Call(lambdaBody, "Fetch", new[] { item.PropertyType }, propertyExpression);
                    }

                    if (item.PropertyType.IsEntityCollection())
                    {
                        // FetchMany takes the collection's element type as its generic argument
                        // and is resolved by name on the current expression's type.
                        lambdaBody = Expression.Call(lambdaBody, "FetchMany", new[] { item.PropertyType.GetGenericArguments().First() }, propertyExpression);
                    }
                }

                var firstClassLambda = Expression.Lambda<Action<INestedFetchStrategy<T>>>(lambdaBody, childStrategyParameter);
                // The lambda is built and compiled again on every call to this method.
                return firstClassLambda.Compile();
            }

            return null;
        }
    }
}
