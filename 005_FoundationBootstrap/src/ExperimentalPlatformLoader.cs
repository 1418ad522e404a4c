/*
 * Offers a chainable set of experimental feature switches. Each switch forwards to one Enable
 * method of the shared module loader and returns this same instance. It keeps no list of its own:
 * every switch changes the module loader's pending file list, which takes effect only when that
 * loader's Load runs.
 */
namespace Foundation.Bootstrap
{
    public class ExperimentalPlatformLoader : IExperimentalPlatformLoader
    {
        private readonly IFoundationModuleLoader _moduleLoader;

        public ExperimentalPlatformLoader(IFoundationModuleLoader moduleLoader)
        {
            _moduleLoader = moduleLoader;
        }

        public IExperimentalPlatformLoader UseCustomWebPages()
        {
            _moduleLoader.EnableCustomWebPages();

            return this;
        }

        public IExperimentalPlatformLoader UseImport()
        {
            _moduleLoader.EnableImport();

            return this;
        }

        public IExperimentalPlatformLoader UseSqlConnector()
        {
            _moduleLoader.EnableSqlConnector();

            return this;
        }

        public IExperimentalPlatformLoader UseMessageBus()
        {
            _moduleLoader.EnableMessageBus();

            return this;
        }

        public IExperimentalPlatformLoader UseBlobStorage()
        {
            _moduleLoader.EnableBlobStorage();

            return this;
        }
    }
}
