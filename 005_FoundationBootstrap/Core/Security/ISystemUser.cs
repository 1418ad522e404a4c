namespace Foundation.Core.Security
{
    /// <summary>
    /// The user on whose behalf the system works (recorded with each audited revision).
    /// </summary>
    public interface ISystemUser
    {
    }
}
