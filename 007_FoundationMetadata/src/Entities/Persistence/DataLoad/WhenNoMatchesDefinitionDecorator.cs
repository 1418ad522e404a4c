/*
 * Writes seed entities only when no stored row matches them on the chosen properties. For each
 * candidate a query is built with one filter per property expression, made from that property's
 * value on the candidate. A candidate with no match is saved. One with exactly one match has its
 * public properties copied from the stored row. More than one match throws. Each Add or AddMany
 * runs in its own unit of work and commits only if something new was saved.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Utilities;
using Foundation.Persistence;

namespace Foundation.Metadata.Entities.Persistence.DataLoad
{
    using System.Linq.Expressions;

    public class WhenNoMatchesDefinitionDecorator<T> : IEntityLoadDefinition<T> where T : EntityBase
    {
        private readonly IEnumerable<Expression<Func<T, object>>> _propertiesToMatch;

        public WhenNoMatchesDefinitionDecorator(IEnumerable<Expression<Func<T, object>>> propertiesToMatch)
        {
            // With no properties the query would be the whole table, so any existing row would
            // count as a match.
            Contract.Requires<ArgumentException>(propertiesToMatch != null && propertiesToMatch.Any(),"PropertiesToMatch não pode ser nulo ou vazio.");

            _propertiesToMatch = propertiesToMatch;
        }

        public void Add(T objectToAdd)
        {
            Contract.Requires<ArgumentNullException>(objectToAdd != null,"ObjectToAdd não pode ser nulo.");

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();

                // ResolveObjects is lazy; ToList forces every query and property copy to run
                // before anything is saved.
                List<T> newEntities = ResolveObjects(repository, new[] {objectToAdd}).ToList();
                // A count of zero means the object matched a stored row and has been filled from
                // it; nothing is saved or committed.
                if (newEntities.Count == 1)
                {
                    SaveNewEntity(repository, newEntities[0]);
                    unitOfWork.Commit();
                }
            }
        }

        public void AddMany(IEnumerable<T> objectsToAdd)
        {
            Contract.Requires<ArgumentNullException>(objectsToAdd != null,"ObjectsToAdd não pode ser nulo.");

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();

                List<T> newEntities = ResolveObjects(repository, objectsToAdd).ToList();
                // For three inputs where one is new and two match stored rows, only the new one is
                // saved, and the other two come back filled from the database.
                if (newEntities.Count > 0)
                {
                    SaveMultipleEntities(repository, newEntities);
                    unitOfWork.Commit();
                }
            }
        }

        private void SaveMultipleEntities(IRepository repository, IEnumerable<T> objectsToAdd)
        {
            var loadDefinition = new EntityLoadDefinition<T>(repository);
            loadDefinition.AddMany(objectsToAdd);
        }

        private void SaveNewEntity(IRepository repository, T objectToAdd)
        {
            var loadDefinition = new EntityLoadDefinition<T>(repository);
            loadDefinition.Add(objectToAdd);
        }

        private void PopulateEntity(T objectToAdd, T entityFromRepository)
        {
            // GetProperties returns the public properties of T, each of which is copied. A
            // property with no setter makes SetValue throw ArgumentException.
            System.Reflection.PropertyInfo[] properties = typeof (T).GetProperties();
            foreach (System.Reflection.PropertyInfo propertyInfo in properties)
            {
                propertyInfo.SetValue(
                    objectToAdd, propertyInfo.GetValue(entityFromRepository, null), null);
            }
        }

        private IEnumerable<T> ResolveObjects(IRepository repository, IEnumerable<T> objectsToAdd)
        {
            foreach (T objectToAdd in objectsToAdd)
            {
                IQueryable<T> query = CreateQuery(repository, objectToAdd);

                // Count runs the filtered query once per candidate, and First runs it again when
                // exactly one row matches.
                int count = query.Count();
                if (count == 0)
                {
                    yield return objectToAdd;
                }
                else if (count == 1)
                {
                    T entityFromRepository = query.First();
                    PopulateEntity(objectToAdd, entityFromRepository);
                }
                else
                {
                    // The message lists the match expressions through their ToString, joined by
                    // semicolons.
                    throw new InvalidOperationException(string.Format("Existe mais de uma entidade com os mesmos dados no repositório. Tipo da entidade: '{0}'. Filtros utilizados para busca: '{1}'.", typeof(T).FullName, string.Join("; ", _propertiesToMatch)));
                }
            }
        }

        #region Métodos Privados

        private IQueryable<T> CreateQuery(IRepository repository, T objectToAdd)
        {
            IQueryable<T> query = repository.Query<T>();

            foreach (Expression<Func<T, object>> propertyToMatch in _propertiesToMatch)
            {
                // The selector is compiled and run on the candidate to read its value, which
                // MakeFilter turns into a predicate for that property. Chained Where calls combine
                // all filters with AND.
                Expression<Func<T, bool>> filter = ExpressionUtility.MakeFilter(propertyToMatch, propertyToMatch.Compile().Invoke(objectToAdd));
                query = query.Where(filter);
            }

            return query;
        }

        #endregion
    }
}
