using Foundation.Core;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Persistence.Specification
{
    /// <summary>
    /// Regras de validações para entidades que não podem ser alteradas, apenas criadas e removidas.
    /// </summary>
    /// <typeparam name="T">Tipo da entidade a ser verificada a especificação.</typeparam>
    /// <typeparam name="TImmutableComparer">Tipo da classe que será usada para comparar duas entidades.</typeparam>
    public sealed class ImmutableSpecification<T, TImmutableComparer> : ImmutableSpecification<T>
        where T : EntityBase
        where TImmutableComparer : IImmutableComparer<T>, new()
    {
        /// <summary>
        /// Irá realizar a comparação das duas entidades.
        /// </summary>
        /// <param name="databaseEntity">Entidade do repositório.</param>
        /// <param name="userEntity">Entidade fornecida pelo usuário.</param>
        /// <returns>Sumário de validação.</returns>
        protected override IEntityValidationSummary CompareEntities(T databaseEntity, T userEntity)
        {
            // The new() constraint lets a fresh comparer be built on each call, so comparers must
            // not rely on state kept between calls.
            var comparer = new TImmutableComparer();

            // This replaces the default comparer, so the rules for what counts as a change come
            // entirely from TImmutableComparer.
            return comparer.Compare(databaseEntity, userEntity);
        }
    }
}
