/*
 * Declares chainable switches for further platform features; each returns the interface type so
 * calls can chain.
 */
namespace Foundation.Bootstrap
{
	public interface IExperimentalPlatformLoader
	{
		IExperimentalPlatformLoader UseCustomWebPages();
		IExperimentalPlatformLoader UseImport();
		IExperimentalPlatformLoader UseSqlConnector();
		IExperimentalPlatformLoader UseMessageBus();
		IExperimentalPlatformLoader UseBlobStorage();
	}
}
