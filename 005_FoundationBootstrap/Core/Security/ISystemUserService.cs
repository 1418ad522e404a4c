/*
 * A single-method service returning the current ISystemUser.
 */
namespace Foundation.Core.Security
{
    public interface ISystemUserService
    {
        ISystemUser GetCurrentUser();
    }
}
