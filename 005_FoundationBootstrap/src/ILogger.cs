/*
 * Declares a two-method logging sink for failure-audit and informational messages.
 */
namespace Foundation.Bootstrap
{
	public interface ILogger
	{
		void LogFailureAudit(string message);
		void LogInformation(string message);
	}
}
