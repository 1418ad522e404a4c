using System;
using Foundation.Core;

namespace Foundation.Services
{
  /// <summary>
  /// Interface que descreve os serviços de tarefas
  /// </summary>
  public interface ITaskService
  {
    /// <summary>
    /// The execution time is passed in, so schedules are evaluated against that time and not the
    /// clock.
    /// </summary>
    void ExecuteSchedules(DateTime dateTimeExecution);
  }
}
