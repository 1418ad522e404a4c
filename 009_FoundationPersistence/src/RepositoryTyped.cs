using System;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using Foundation.Core;

namespace Foundation.Persistence
{
    /// <summary>
    /// Facilita a criação da camada de repositorio no contexto da aplicação.
    /// </summary>
    public class RepositoryTyped
    {
        private readonly Type _type;

        /// <summary>
        /// Initializes a new instance of the <see cref="RepositoryTyped"/> class.
        /// </summary>
        /// <param name="type">Type of entity.</param>
        public RepositoryTyped(Type type)
        {
            _type = type;
        }

        /// <summary>
        /// Executa o método informados pertencente a essa classe.
        /// </summary>
        /// <param name="methodName">Nome do método.</param>
        /// <param name="parameters">Parentros do método.</param>
        /// <returns>O valor encontrado no método.</returns>
        private object ExecuteMethod(string methodName, object[] parameters)
        {
            try
            {
                // The private static method is found by name and closed over the runtime type, so
                // renaming a helper breaks its caller with a null reference here.
                var method = typeof(RepositoryTyped)
                    .GetMethod(methodName, BindingFlags.Static | BindingFlags.NonPublic)
                    .MakeGenericMethod(_type);

                return method.Invoke(null, parameters);
            }
            catch (TargetInvocationException ex)
            {
                // Rethrowing the inner exception exposes the helper's own error but loses its
                // original stack trace.
                throw ex.InnerException;
            }
        }

        /// <summary>
        /// Cria uma nova entidade.
        /// </summary>
        /// <typeparam name="T">Tipo do objeto.</typeparam>
        /// <returns>Nova entidade.</returns>
        private static T CreateEntity<T>() where T : EntityBase, new()
        {
            // Each helper opens its own unit of work on the default transactional schema, so every
            // call is a separate transaction.
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                // The entity is created inside a unit of work that is disposed at once and never
                // committed, so it is not persisted.
                return repository.Create<T>();
            }
        }

        /// <summary>
        /// Obtém um entettie.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="id"></param>
        /// <returns></returns>
        private static T GetEntity<T>(int id) where T : EntityBase
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();
                // First throws if no entity has this ID.
                return repository.Query<T>().First(x => x.ID == id);
            }
        }

        /// <summary>
        /// Salva uma entidade.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="entity"></param>
        private static void SaveEntity<T>(T entity) where T : EntityBase
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();

                repository.Save(entity);
                // Commit must run inside the using block; leaving without it disposes the session
                // without committing.
                unitOfWork.Commit();
            }
        }

        /// <summary>
        /// Remove uma entidade.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="entity"></param>
        private static void RemoveEntity<T>(T entity) where T : EntityBase
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();

                repository.Remove(entity);
                unitOfWork.Commit();
            }
        }

        /// <summary>
        /// Atualiza uma entidade.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="entity"></param>
        private static void UpdateEntity<T>(T entity) where T : EntityBase
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                IRepository repository = unitOfWork.CreateRepository();

                repository.Update(entity);
                unitOfWork.Commit();
            }
        }

        /// <summary>
        /// Obtém a quantidade de registros de uma entidade.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="expression"></param>
        /// <returns></returns>
        private static long Count<T>(LambdaExpression expression) where T : EntityBase
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // The expression must be an Expression<Func<T, bool>> for the runtime type,
                // otherwise this cast throws InvalidCastException.
                var whereExpression = (Expression<Func<T, bool>>)expression;
                IRepository repository = unitOfWork.CreateRepository();
                return repository.Query<T>().Count(whereExpression);
            }
        }


        #region Methods Typed
        /// <summary>
        /// Cria uma nova Entidade.
        /// </summary>
        /// <returns>Nova Entidade.</returns>
        public EntityBase Create()
        {
            return (EntityBase)ExecuteMethod("CreateEntity", null);
        }
        /// <summary>
        /// Obtém uma Entidade com base no seu identificar primario.
        /// </summary>
        /// <param name="id">Identificador primario da entidade.</param>
        /// <returns>Entidade recuperada.</returns>
        public EntityBase GetEntityById(int id)
        {
            return (EntityBase)ExecuteMethod("GetEntity", new object[] { id });
        }
        /// <summary>
        /// Salva a entidade.
        /// </summary>
        /// <param name="entity">Entidade á ser salva.</param>
        public void Save(EntityBase entity)
        {
            ExecuteMethod("SaveEntity", new object[] { entity });
        }
        /// <summary>
        /// Remove a entidade do banco.
        /// </summary>
        /// <param name="entity">Entidade á ser removida.</param>
        public void Remove(EntityBase entity)
        {
            ExecuteMethod("RemoveEntity", new object[] { entity });
        }
        /// <summary>
        /// Atualiza a entidade no banco.
        /// </summary>
        /// <param name="entity">Entidade á ser atualizada.</param>
        public void Update(EntityBase entity)
        {
            ExecuteMethod("UpdateEntity", new object[] { entity });
        }
        /// <summary>
        /// Obtém a quantidade de registros de acordo com a expression informada.
        /// </summary>
        /// <param name="expression">Expressão de filtro.</param>
        /// <returns>Quantidade total de registros.</returns>
        public long Count(LambdaExpression expression)
        {
            // The result is boxed as long by the Count helper, so this unboxing cast matches it.
            return (long)ExecuteMethod("Count", new object[] { expression });
        }
        #endregion
    }
}
