using System.Linq;
using System.Linq.Expressions;

using Foundation.Core;
using Foundation.Specification;
using Foundation.Specification.Summaries;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Regras de validações para entidades que não podem ser alteradas, apenas criadas e removidas.
    /// </summary>
    /// <typeparam name="T">Tipo da entidade a ser verificada a especificação.</typeparam>
    public class ImmutableSpecification<T> : EntitySpecification<T> where T : EntityBase
    {
        private string _callingAction;

        /// <summary>
        /// Configurar as regras de validações para entidades que serão alteradas.
        /// </summary>
        protected override void SetupSpecification()
        {
            // o se faz nada aqui, caso a especificação sejá usada externamente, 
            // ou exista regras de verificação manuais;
        }

        /// <summary>
        /// Método sobrescrito para carregar os atributos customizados do objeto de validações.
        /// </summary>
        protected override void LoadCustomAttributes()
        {
            // The action defaults to "unspecified" when none is given, which leads to the
            // comparison path and not the removal refusal.
            this._callingAction = base.CustomAttributes.Get<string>("action", "unspecified");
        }

        /// <summary>
        /// Verificar uma entidade com suas regras de validações.
        /// </summary>
        /// <param name="objectToValidate">Entidade a ser validada.</param>
        /// <returns>Resultado da validação da entidade incluindo das propriedades.</returns>
        public override IEntityValidationSummary Validate(T objectToValidate)
        {
            // The attributes are reloaded on every call, so each validation sees the action for
            // the current operation and not a stale one.
            this.LoadCustomAttributes();

            // A separate unit of work reads the stored copy, so the comparison uses persisted
            // values rather than the caller's pending changes.
            IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew();

            using (unitOfWork)
            {
                var repository = unitOfWork.CreateRepository();

                var entityFromDatabase = repository.Query<T>().FirstOrDefault(x => x.ID == objectToValidate.ID);

                // A missing stored entity means it is being created, and creation is always
                // allowed.
                if (entityFromDatabase == null)
                {
                    return new EntityValidationSummary(true, Enumerable.Empty<PropertyValidationSummary>(), Enumerable.Empty<ClassValidationSummary>());
                }

                // Removing an entity that already exists is refused here, and the summary carries
                // no property details explaining why.
                if (this._callingAction == "Remove")
                {
                    return new EntityValidationSummary(false, Enumerable.Empty<PropertyValidationSummary>(), Enumerable.Empty<ClassValidationSummary>());
                }

                // Any other action on an existing entity passes only if no compared value differs
                // from the stored one.
                return this.CompareEntities(entityFromDatabase, objectToValidate);
            }
        }

        /// <summary>
        /// Irá realizar a comparação das duas entidades.
        /// </summary>
        /// <param name="databaseEntity">Entidade do repositório.</param>
        /// <param name="userEntity">Entidade fornecida pelo usuário.</param>
        /// <returns>Sumário de validação.</returns>
        protected virtual IEntityValidationSummary CompareEntities(T databaseEntity, T userEntity)
        {
            var comparer = new DefaultImmutableComparer<T>();

            return comparer.Compare(databaseEntity, userEntity);
        }
    }
}
