/*
 * Wraps one assembly as a type source. GetTypes returns the assembly's exported types, reads them
 * again on each call, and logs one information entry per type through LoggingService.
 */
using System;
using System.Reflection;

namespace Foundation.Bootstrap
{
    public class AssemblyTypeSource : ITypeSource
    {
        private Assembly _assembly;

        public AssemblyTypeSource(Assembly assembly)
        {
            if (assembly == null)
                throw new ArgumentNullException("assembly");

            _assembly = assembly;
        }

        public Type[] GetTypes()
        {
            var types = _assembly.GetExportedTypes();
            foreach (var type in types)
            {
                LoggingService.LogInformation(string.Format("Carregado tipo {0} do assembly {1}", type.FullName, _assembly.FullName));
            }

            return types;
        }
    }
}
