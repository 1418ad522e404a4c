using System.Collections.Generic;
using Foundation.Bootstrap;
using Foundation.Configuration;

namespace Foundation.Core.Services
{
    /// <summary>
    /// Module "Configuration": loads the &lt;foundation&gt; settings (or the ones a test set), so a start
    /// without them fails here, before the modules that depend on them.
    /// </summary>
    public class ConfigurationBootstrap : IBootstrapModule
    {
        public string Id
        {
            get { return "Configuration"; }
        }

        public string[] DependencyModules
        {
            get { return new string[0]; }
        }

        public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
        {
            Settings settings = Settings.Instance;
        }
    }
}
