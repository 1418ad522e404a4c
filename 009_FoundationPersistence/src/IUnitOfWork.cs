using System;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Interface para abstrair o padrão de unidade de trabalho
    /// </summary>
    public interface IUnitOfWork : IDisposable
    {
        /// <summary>
        /// Executa um commit da unidade de trabalho atual
        /// </summary>
        void Commit();

        /// <summary>
        /// Executa um rollback na unidade de trabalho atual
        /// </summary>
        void Rollback();

        /// <summary>
        /// Cria um repositório a partir da unidade de trabalho atual
        /// </summary>
        IRepository CreateRepository();
    }
}
