/*
 * Extends the module loader contract, whose Load yields assemblies, with one void Enable method
 * per feature area.
 */
namespace Foundation.Bootstrap
{
	public interface IFoundationModuleLoader : IModuleLoader
	{
		void EnablePersistence();
		void EnableSpecification();
		void EnablePresentation();
		void EnableTasks();
		void EnableCustomWebPages();		
		void EnableImport();
		void EnableSqlConnector();
		void EnableBlobStorage();
		void EnableMessageBus();
		void EnableSecurity();
	}
}
