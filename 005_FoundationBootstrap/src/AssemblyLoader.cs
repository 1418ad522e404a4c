/*
 * Loads assembly files from one folder by file name and checks every name before failing. Missing
 * files and bad images are collected per name, and one ApplicationException listing those names is
 * thrown only after the loop, so no partial list is ever returned.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace Foundation.Bootstrap
{
    public class AssemblyLoader : IAssemblyLoader
    {
        public IEnumerable<Assembly> LoadAssemblies(string[] assemblyNames, string path)
        {
            IList<Assembly> assemblies = new List<Assembly>();
            IDictionary<string, Exception> exceptions = new Dictionary<string, Exception>();

            foreach (string assemblyName in assemblyNames)
            {
                string fullQualifiedPath = Path.Combine(path, assemblyName);

                if (!File.Exists(fullQualifiedPath))
                {
                    exceptions.Add(assemblyName, new FileNotFoundException(fullQualifiedPath));
                    continue;
                }

                try
                {
                    // The AssemblyName carries only a CodeBase, so Assembly.Load resolves it from
                    // this file path rather than by display name.
                    var assemblyNameCore = new AssemblyName { CodeBase = fullQualifiedPath };
                    assemblies.Add(Assembly.Load(assemblyNameCore));
                }
                catch (BadImageFormatException ex)
                {
                    exceptions.Add(assemblyName, ex);
                }
            }

            if (exceptions.Count > 0)
                throw new ApplicationException("Assemblies não encontradas ! " + string.Join(", ", exceptions.Keys));

            return assemblies;
        }
    }
}
