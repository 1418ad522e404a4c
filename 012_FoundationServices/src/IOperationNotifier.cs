/*
 * Contract for receiving notifications raised on an ExtensibleContext.
 */
using Foundation.Core.Execution;

namespace Foundation.Services
{
  public interface IOperationNotifier
  {
    void Notify(ExtensibleContext.Notification notification);
  }
}
