/*
 * Contract for loading named assembly files from a folder path.
 */
using System.Collections.Generic;
using System.Reflection;

namespace Foundation.Bootstrap
{
    public interface IAssemblyLoader
    {
        IEnumerable<Assembly> LoadAssemblies(string[] assemblyNames, string path);
    }
}
