/*
 * Builds the list of platform assembly file names to load from the folder that holds this
 * bootstrap assembly. The constructor adds the base set, and each Enable method appends a fixed
 * group. Some groups also add a linking group when a partner group is already present, so callers
 * may enable features in any order. Load drops repeated names, keeping first-occurrence order, and
 * passes them with LoadPath to the injected IAssemblyLoader; a failure for any one name stops the
 * whole load.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Foundation.Bootstrap
{
    public class DefaultModuleLoader : IFoundationModuleLoader, IModuleLoader
    {
        private readonly IAssemblyLoader _assemblyLoader;

        /// <summary>
        /// Working list of file names. It may hold the same name more than once, because Enable
        /// methods can be called again or overlap; for example, EnableTasks and EnableMessageBus
        /// both add the message bus group.
        /// </summary>
        private readonly List<string> _assembliesToLoad;

        public string LoadPath
        {
            get
            {
                // CodeBase is a file URI of this bootstrap assembly. Turning it into a Uri and
                // taking LocalPath gives a plain path, and that path's directory is the load
                // folder. The value is worked out again on each read.
                string codeBase = Assembly.GetExecutingAssembly().CodeBase;

                return Path.GetDirectoryName(new Uri(codeBase).LocalPath);
            }
        }

        /// <summary>
        /// Always loaded: the constructor copies these names into the working list before any
        /// Enable call.
        /// </summary>
        private readonly IList<string> _baseAssemblies = new List<string>
               {
                   "Foundation.Core.Services.dll",
                   "Foundation.Services.dll",
                   "Foundation.Core.dll",
                   "Foundation.Configuration.dll"
               };

        private readonly IList<string> _specificationAssemblies = new List<string>
                                                                  {
                                                                      "Foundation.Specification.dll"
                                                                  };

        private readonly IList<string> _persistenceAssemblies = new List<string>
                                                                {
                                                                   "Foundation.Persistence.dll",
                                                                   "Foundation.Persistence.NHibernate.dll",
                                                                   "Foundation.Metadata.dll",
                                                                   "Foundation.Persistence.Metadata.dll"
                                                                };

        /// <summary>
        /// Loaded only when both the persistence and specification groups are enabled; whichever of
        /// EnablePersistence or EnableSpecification runs second adds it.
        /// </summary>
        private readonly IList<string> _specificationPersistenceAssemblies = new List<string>
                                                                             {
                                                                                "Foundation.Metadata.Specification.dll",
                                                                                "Foundation.Persistence.Specification.dll"
                                                                             };

        private readonly IList<string> _tasksAssemblies = new List<string>
                                                          {
                                                             "Foundation.Tasks.dll",
                                                             "Foundation.Tasks.Schedule.dll",
                                                             "Foundation.Tasks.Schedule.Persistence.dll"
                                                          };

        private readonly IList<string> _presentationAssemblies = new List<string>
                                                                 {
                                                                    "Foundation.Widget.Metadata.dll",
                                                                    "Foundation.Web.Services.dll",
                                                                    "Foundation.Widget.Web.dll",
                                                                 };

        private readonly IList<string> _customWebPagesAssemblies = new List<string>
                                                                   {
                                                                       "Foundation.Web.Modules.dll",
                                                                       "Foundation.Web.Application.dll"
                                                                   };

        private readonly IList<string> _importAssemblies = new List<string>
                                                           {
                                                              "Foundation.DataImport.dll"
                                                           };

        private readonly IList<string> _sqlConnectorAssemblies = new List<string>
                                                                 {
                                                                     "Foundation.Data.SqlConnector.dll"
                                                                 };

        private readonly IList<string> _blobStorageAssemblies = new List<string>
                                                                {
                                                                    "Foundation.BlobStorage.dll"
                                                                };

        private readonly IList<string> _messageBusAssemblies = new List<string>
                                                               {
                                                                  "Foundation.Messaging.dll",
                                                                  "Foundation.Messaging.MassTransit.dll",
                                                               };

        /// <summary>
        /// Loaded only when persistence and the message bus group are both enabled;
        /// EnablePersistence or EnableMessageBus adds it, whichever one finds the other group
        /// already listed.
        /// </summary>
        private readonly IList<string> _messagingPersistenceAssemblies = new List<string>
                                                                         {
                                                                            "Foundation.Messaging.Persistence.dll"
                                                                         };

        private readonly IList<string> _securityStorageAssemblies = new List<string>
                                                                    {
                                                                       "Foundation.Security.Persistence.dll"
                                                                    };

        public DefaultModuleLoader(IAssemblyLoader assemblyLoader)
        {
            if (assemblyLoader == null)
                throw new ArgumentNullException("assemblyLoader");

            _assemblyLoader = assemblyLoader;
            // The list is created per instance, so separate loaders do not share enabled groups.
            _assembliesToLoad = new List<string>();
            _assembliesToLoad.AddRange(_baseAssemblies);
        }

        public IEnumerable<Assembly> Load()
        {
            // Distinct keeps the first occurrence of each name, so after the base files the order
            // follows the order of the Enable calls. Example: EnableTasks adds the three task
            // files and then the two message bus files; a later EnableMessageBus adds those two
            // names again, and they are dropped here.
            string[] distinctNames = _assembliesToLoad.Distinct().ToArray();
            return _assemblyLoader.LoadAssemblies(distinctNames, LoadPath);
        }

        public void EnablePersistence()
        {
            // Example: after EnableSpecification the list holds the specification file, so this
            // call adds the four persistence files and then the two specification persistence
            // files. Had specification not been enabled yet, EnableSpecification would add them
            // later instead.
            _assembliesToLoad.AddRange(_persistenceAssemblies);

            if (_specificationAssemblies.Any(x => _assembliesToLoad.Contains(x)))
                _assembliesToLoad.AddRange(_specificationPersistenceAssemblies);

            if (_messageBusAssemblies.Any(x => _assembliesToLoad.Contains(x)))
                _assembliesToLoad.AddRange(_messagingPersistenceAssemblies);
        }

        public void EnableSpecification()
        {
            _assembliesToLoad.AddRange(_specificationAssemblies);

            // Checking for any persistence file is enough: EnablePersistence adds all four
            // together, so one present means the group was enabled.
            if (_persistenceAssemblies.Any(x => _assembliesToLoad.Contains(x)))
                _assembliesToLoad.AddRange(_specificationPersistenceAssemblies);
        }

        public void EnablePresentation()
        {
            _assembliesToLoad.AddRange(_presentationAssemblies);
        }

        /// <summary>
        /// Tasks pull in the message bus files, and the messaging persistence file as well when
        /// persistence is already enabled; otherwise EnablePersistence adds it later.
        /// </summary>
        public void EnableTasks()
        {
            _assembliesToLoad.AddRange(_tasksAssemblies);
            EnableMessageBus();
        }

        public void EnableCustomWebPages()
        {
            _assembliesToLoad.AddRange(_customWebPagesAssemblies);
        }

        public void EnableImport()
        {
            _assembliesToLoad.AddRange(_importAssemblies);
        }

        public void EnableSqlConnector()
        {
            _assembliesToLoad.AddRange(_sqlConnectorAssemblies);
        }

        public void EnableBlobStorage()
        {
            _assembliesToLoad.AddRange(_blobStorageAssemblies);
        }

        public void EnableMessageBus()
        {
            _assembliesToLoad.AddRange(_messageBusAssemblies);

            // Same cross-check that EnablePersistence makes from the other side, so enabling
            // persistence and the message bus in either order yields the messaging persistence
            // file.
            if (_persistenceAssemblies.Any(x => _assembliesToLoad.Contains(x)))
                _assembliesToLoad.AddRange(_messagingPersistenceAssemblies);
        }

        public void EnableSecurity()
        {
            // The security persistence file is added without checking whether persistence is
            // enabled.
            _assembliesToLoad.AddRange(_securityStorageAssemblies);
        }
    }
}
