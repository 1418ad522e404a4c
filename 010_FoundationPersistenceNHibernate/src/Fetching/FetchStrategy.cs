/*
 * Records which associations of T to eager-load and later replays them onto an NHibernate LINQ
 * query. The Fetch and FetchMany overloads check the selector, wrap it in a FetchingMember and
 * append it to Members in call order. Overloads that take a childStrategy run that callback
 * against a NestedFetchStrategy and attach the members it collects as children. Affect walks
 * Members and, through GetFetchMethod and InternalAffect, invokes the matching generic method of
 * EagerFetchingExtensionMethods by reflection, passing each returned query into the next call.
 * Affect sees only the members registered before it runs.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Persistence.Fetching;
using NHibernate.Linq;

namespace Foundation.Persistence.NHibernate.Fetching
{
    /// <summary>
    /// Each registration method returns this, so calls chain. One instance can be applied to
    /// several queries, because Affect only reads Members.
    /// </summary>
    internal class FetchStrategy<T> : IFetchStrategy<T>
    {
        public FetchStrategy()
        {
            Members = new List<FetchingMember>();
        }

        /// <summary>
        /// Insertion order is the order in which Affect emits fetches. Duplicates are kept, so
        /// fetching the same property twice produces two fetch calls.
        /// </summary>
        private IList<FetchingMember> Members { get; set; }

        #region IFetchStrategy<T> Members

        /// <summary>
        /// Registers a single-valued reference. The member is added only after the checks pass, so
        /// a rejected call leaves Members unchanged.
        /// </summary>
        public IFetchStrategy<T> Fetch<P>(Expression<Func<T, P>> propertyAccess)
        {
            if (propertyAccess == null)
                throw new ArgumentNullException("propertyAccess");

            // Any P assignable to IEnumerable is refused here and must go through FetchMany, which
            // sets IsCollection and so leads to FetchMany/ThenFetchMany later. Because string
            // implements IEnumerable, a string property is refused too.
            var isCollection = typeof(IEnumerable).IsAssignableFrom(typeof(P));

            if (isCollection)
                throw new FetchingException(typeof(T), typeof(P),
                                            string.Format(
                                                "A propriedade informada é uma coleção. Para definir estratégia de fetching de coleções deve ser utilizado o método FetchMany(). Expressão usada para selecionar a propriedade: {0}",
                                                propertyAccess.Body.ToString()));

            Members.Add(new FetchingMember
                            {
                                MasterEntity = typeof (T),    
                                ChildEntity = typeof(P),
                                ChildEntitySelector = propertyAccess
                            });

            return this;
        }

        /// <summary>
        /// Same checks as the one-argument Fetch, plus a nested strategy for the properties of P.
        /// Both arguments are checked for null before anything is built or added.
        /// </summary>
        public IFetchStrategy<T> Fetch<P>(Expression<Func<T, P>> propertyAccess, Action<INestedFetchStrategy<P>> childStrategy)
        {
            if (propertyAccess == null)
                throw new ArgumentNullException("propertyAccess");

            if (childStrategy == null)
                throw new ArgumentNullException("childStrategy");

            var isCollection = typeof(IEnumerable).IsAssignableFrom(typeof(P));

            if (isCollection)
                throw new FetchingException(typeof(T), typeof(P),
                                            string.Format(
                                                "A propriedade informada é uma coleção. Para definir estratégia de fetching de coleções deve ser utilizado o método FetchMany(). Expressão usada para selecionar a propriedade: {0}",
                                                propertyAccess.Body.ToString()));

            var fetchMember = new FetchingMember
                                  {
                                      MasterEntity = typeof (T),
                                      ChildEntity = typeof(P), 
                                      ChildEntitySelector = propertyAccess
                                  };

            // The callback fills this nested strategy synchronously. If it throws, nothing has
            // been added to Members yet.
            var nestedStrategy = new NestedFetchStrategy<P>();
            childStrategy(nestedStrategy);

            // A callback that registers nothing is treated as an error rather than silently
            // producing a plain fetch.
            if (nestedStrategy.Members == null ||
                nestedStrategy.Members.Count == 0)
                throw new FetchingException(typeof (T), typeof (P),
                                            "Não foram definidas estratégias de fetch para nenhum campo no parâmetro childStrategy.");

            // Affect later emits the member's ChildMembers as ThenFetch/ThenFetchMany calls typed
            // on T and P.
            fetchMember.AppendChildStrategyMembers(nestedStrategy.Members);
            
            Members.Add(fetchMember);

            return this;
        }

        /// <summary>
        /// Registers a collection, with P as the element type. For a selector x =&gt; x.Lines of
        /// type IEnumerable&lt;Line&gt;, ChildEntity is Line, and IsCollection steers
        /// GetFetchMethod to FetchMany.
        /// </summary>
        public IFetchStrategy<T> FetchMany<P>(Expression<Func<T, IEnumerable<P>>> propertyAccess)
        {
            if (propertyAccess == null)
                throw new ArgumentNullException("propertyAccess");

            var fetchMember = new FetchingMember
                                  {
                                      MasterEntity = typeof(T),
                                      ChildEntity = typeof (P),
                                      ChildEntitySelector = propertyAccess,
                                      IsCollection = true
                                  };


            Members.Add(fetchMember);

            return this;
        }

        /// <summary>
        /// Collection counterpart of the nested Fetch, with the same null and empty-callback checks
        /// and the parent recorded as a collection.
        /// </summary>
        public IFetchStrategy<T> FetchMany<P>(Expression<Func<T, IEnumerable<P>>> propertyAccess, Action<INestedFetchStrategy<P>> childStrategy)
        {
            if (propertyAccess == null)
                throw new ArgumentNullException("propertyAccess");

            if (childStrategy == null)
                throw new ArgumentNullException("childStrategy");

            var fetchMember = new FetchingMember
            {
                MasterEntity = typeof (T),
                ChildEntity = typeof (P),
                ChildEntitySelector = propertyAccess,
                IsCollection = true
            };
            
            var nestedStrategy = new NestedFetchStrategy<P>();
            childStrategy(nestedStrategy);

            if (nestedStrategy.Members == null ||
                nestedStrategy.Members.Count == 0)
                throw new FetchingException(typeof (T), typeof (P),
                                            "Não foram definidas estratégias de fetch para nenhum campo no parâmetro childStrategy.");

            fetchMember.AppendChildStrategyMembers(nestedStrategy.Members);
            
            Members.Add(fetchMember);

            return this;
        }

        #endregion

        /// <summary>
        /// Builds the query from left to right. Each top-level member becomes Fetch/FetchMany, and
        /// each of its children becomes ThenFetch/ThenFetchMany chained right after a fetch of that member. Only one
        /// nesting level is applied, because ChildMembers of children are never visited.
        /// </summary>
        public IQueryable<T> Affect(IQueryable<T> query)
        {
            // A null query is rejected. With no registered members, the query is returned as it
            // came in.
            if (query == null)
                throw new ArgumentNullException("query");

            // Each step replaces retorno with the query returned by the previous fetch call, so
            // every fetch is applied on top of the one before it.
            IQueryable<T> retorno = query;

            MethodInfo method;
            foreach (FetchingMember member in Members)
            {
                method = GetFetchMethod(member);

                retorno = InternalAffect(retorno, member, method);

                if (member.ChildMembers != null && member.ChildMembers.Count > 0)
                {
                    bool firstChild = true;
                    foreach (FetchingMember childMember in member.ChildMembers)
                    {
                        // Each further child needs the parent fetched again so Then* receives a
                        // request typed on the parent.
                        if (!firstChild)
                            retorno = InternalAffect(retorno, member, GetFetchMethod(member));
                        firstChild = false;

                        // Example: Fetch(o => o.Customer, c => c.Fetch(x => x.Address)) on Order
                        // yields Fetch<Order, Customer> and then ThenFetch<Order, Customer,
                        // Address>. The queried type passed here is the parent's MasterEntity
                        // (Order), and the child's MasterEntity is Customer.
                        method = GetFetchMethod(childMember, member.MasterEntity);

                        retorno = InternalAffect(retorno, childMember, method);
                    }
                }
            }

            return retorno;
        }

        /// <summary>
        /// Builds a lambda whose delegate type matches the parameter of the generic method and
        /// invokes that method on query. The caller must pass a method built from the same member;
        /// otherwise the reflective call fails on mismatched argument types.
        /// </summary>
        private IQueryable<T> InternalAffect(IQueryable<T> query,
                                     FetchingMember member,
                                     MethodInfo fetchMethod)
        {
            IQueryable<T> retorno = query;

            Type fun = null;

            // Collections are typed Func<Master, IEnumerable<Child>>, matching the selector
            // parameter of FetchMany/ThenFetchMany. References are typed Func<Master, Child>.
            if (member.IsCollection)
            {
                var arrayType = typeof(IEnumerable<>).MakeGenericType(member.ChildEntity);
                fun = typeof(Func<,>).MakeGenericType(member.MasterEntity, arrayType);
            }
            else
            {
                fun = typeof(Func<,>).MakeGenericType(member.MasterEntity, member.ChildEntity);
            }


            // The stored selector's body is reused unchanged under a new parameter of type
            // MasterEntity that carries the original parameter name.
            ParameterExpression param = Expression.Parameter(member.MasterEntity, member.ChildEntitySelector.Parameters[0].Name);

            LambdaExpression lambda = Expression.Lambda(fun, member.ChildEntitySelector.Body, param);

            // The target is null because the extension methods are static, and query is passed as
            // the first argument. A result that is not an IQueryable<T> becomes null through the
            // as cast and is reported below.
            var invokeReturn = fetchMethod.Invoke(null, new object[] { query, lambda }) as IQueryable<T>;
            
            if (invokeReturn == null)
                throw new FetchingException(member.MasterEntity, member.ChildEntity,
                    string.Format("O Invoke do método {0} da classe {1} retornou um IQueryable nulo.",
                        fetchMethod.Name, fetchMethod.DeclaringType.FullName));

            retorno = invokeReturn;
           
            return retorno;
        }

        /// <summary>
        /// Top-level overload: with no queried type, it resolves Fetch or FetchMany with two type
        /// arguments.
        /// </summary>
        private MethodInfo GetFetchMethod(FetchingMember member)
        {
            return GetFetchMethod(member, null);
        }

        /// <summary>
        /// When queriedType is set, the name gains the Then prefix and the type arguments grow to
        /// three, with the queried root type first, matching ThenFetch/ThenFetchMany.
        /// </summary>
        private MethodInfo GetFetchMethod(FetchingMember member, Type queriedType)
        {
            var methodName = member.IsCollection ? "FetchMany" : "Fetch";
            var genericMethodParams = new[] { member.MasterEntity, member.ChildEntity};
            if (queriedType != null)
            {
                methodName = string.Format("Then{0}", methodName);
                genericMethodParams = new[]{queriedType, member.MasterEntity, member.ChildEntity};
            }

            // The open generic method is looked up by name only and then closed over the entity
            // types chosen above.
            MethodInfo method = typeof(EagerFetchingExtensionMethods).GetMethod(methodName);
            return method.MakeGenericMethod(genericMethodParams);
        }
    }
}
