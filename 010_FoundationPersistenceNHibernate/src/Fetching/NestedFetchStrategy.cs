/*
 * Collects fetch registrations for the properties of one related type T inside a childStrategy
 * callback of FetchStrategy. FetchStrategy then reads Members and attaches them as children of its
 * own member. Unlike FetchStrategy, this class has no overloads taking a further callback, so
 * registrations made here go one level deep.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq.Expressions;
using Foundation.Persistence.Fetching;

namespace Foundation.Persistence.NHibernate.Fetching
{
    internal class NestedFetchStrategy<T> : INestedFetchStrategy<T>
    {
        public NestedFetchStrategy()
        {
            Members = new List<FetchingMember>();
        }

        /// <summary>
        /// Read by FetchStrategy after the callback returns. An empty list at that point makes
        /// FetchStrategy throw.
        /// </summary>
        internal IList<FetchingMember> Members { get; private set; }

        #region INestedFetchStrategy<T> Members

        public INestedFetchStrategy<T> Fetch<P>(Expression<Func<T, P>> propertyAccess)
        {
            // Same collection rule as FetchStrategy.Fetch: a collection-typed P, strings included,
            // is refused in favour of FetchMany.
            var isCollection = typeof(IEnumerable).IsAssignableFrom(typeof(P));

            if (isCollection)
                throw new FetchingException(typeof(T), typeof(P),
                                            string.Format(
                                                "A propriedade informada é uma coleção. Para definir estratégia de fetching de coleções deve ser utilizado o método FetchMany(). Expressão usada para selecionar a propriedade: {0}",
                                                propertyAccess.Body.ToString()));

            Members.Add(new FetchingMember
                            {
                                MasterEntity = typeof(T),
                                ChildEntity = typeof(P),
                                ChildEntitySelector = propertyAccess
                            });

            return this;
        }

        /// <summary>
        /// Records P as the element type with IsCollection set, so the parent emits ThenFetchMany
        /// for it.
        /// </summary>
        public INestedFetchStrategy<T> FetchMany<P>(Expression<Func<T, IEnumerable<P>>> propertyAccess)
        {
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

        #endregion
    }
}
