using System;

namespace Foundation.Configuration
{
    /// <summary>
    /// Interface que representa a configuração do ExecutionContext
    /// </summary>
    public interface IExecutionContextConfiguration
    {
        /// <summary>
        /// StorerFactory
        /// </summary>
        Type StorerFactoryType { get; }
    }
}
