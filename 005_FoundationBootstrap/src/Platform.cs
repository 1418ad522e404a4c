/*
 * Starts the platform's bootstrap modules, once per instance. Run finds every concrete, public,
 * non-generic class implementing IBootstrapModule in the given type sources and creates each with
 * its parameterless constructor. It then rejects dependencies that name no module it found, orders
 * the modules so that dependencies start first, and calls Start on each with all type sources plus
 * the constructor parameters and this instance. A frozen flag blocks a second Run, and
 * StartFinished fires after the last module starts.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;

namespace Foundation.Bootstrap
{
    public sealed class Platform : IPlatform
    {
        private object[] _parameters;
        /// <summary>
        /// Set at the start of Run, before any loading, so even a Run that throws leaves the
        /// instance unable to run again.
        /// </summary>
        private bool frozen = false;

        public event PlatformStartFinishedEventHandler StartFinished;

        public Platform(params object[] parameters)
        {
            _parameters = parameters;
        }

        public void Run(params string[] assemblyNames)
        {
            // Assembly names here are display names resolved by the runtime's normal probing,
            // unlike the folder-and-file loading that AssemblyLoader does.
            this.Run(LoadAssemblies(assemblyNames).Select(a => new AssemblyTypeSource(a)));
        }

        private IEnumerable<Assembly> LoadAssemblies(string[] assemblyNames)
        {
            IList<Assembly> assemblies = new List<Assembly>();
            IDictionary<string, Exception> exceptions = new Dictionary<string, Exception>();

            foreach (string assemblyName in assemblyNames)
            {
                try
                {
                    assemblies.Add(Assembly.Load(assemblyName));
                }
                catch (FileNotFoundException ex)
                {
                    exceptions.Add(assemblyName, ex);
                }
                catch (FileLoadException ex)
                {
                    exceptions.Add(assemblyName, ex);
                }
                catch (BadImageFormatException ex)
                {
                    exceptions.Add(assemblyName, ex);
                }
            }

            // Every name is tried first; only then does one ApplicationException list all failed
            // names, so a single call reports every load failure at once.
            if (exceptions.Count > 0)
                throw new ApplicationException("Assemblies não encontradas ! " + string.Join(", ", exceptions.Keys));

            return assemblies;
        }

        public void Run(IEnumerable<ITypeSource> typeSources)
        {
            if (frozen)
            {
                var failMessage = "Não é possível iniciar a carga de módulos, pois houve uma carga anterior e os módulos já estão carregados.";
                LoggingService.LogFailureAudit(failMessage);
                throw new InvalidOperationException(failMessage);
            }
            
            frozen = true;

            // Built once because the sequence is read twice: for module discovery, and again as
            // the argument passed to every module's Start.
            var listTypeSource = typeSources.ToList();
            List<Type> types = LoadTypesOf<IBootstrapModule>(listTypeSource).ToList();
            IList<IBootstrapModule> modules = GetModulesByTypes(types);
            // Example: module A depends on nothing, and module B depends on A and C. The Ids are A
            // and B, so C is broken, and the message names module B and dependency C.
            var brokenDependencies = GetBrokenDependencies(modules).ToList();
            if (brokenDependencies.Any())
            {
                var modulesWithBrokenDependencies = modules
                    .Where(m => m.DependencyModules.Intersect(brokenDependencies).Any())
                    .Select(m => m.Id);

                var failMessage = string.Format("Foram encontradas dependências quebradas nos módulos \"{0}\", pois suas dependências apontam para os seguintes módulos, que não existem ou não foram carregados: {1}.",
                    string.Join(", ", modulesWithBrokenDependencies), string.Join(", ", brokenDependencies));
                LoggingService.LogFailureAudit(failMessage);
                throw new ApplicationException(failMessage);
            }

            // Ordering also runs the cycle check, which throws InvalidOperationException before
            // any module starts if modules depend on each other directly or indirectly.
            modules = OrderByModuleDependency(modules.ToList());

            foreach (var module in modules)
            {
                // Cria um novo array de parâmetros que servirá de contrato para a inicialização de todos os módulos da plataforma
                object[] parameters = _parameters.Concat(new[] { this }).ToArray();

                // Each module gets a new array. For new Platform(x, y) it is [x, y, this
                // platform], so a module that changes its array does not affect the next module.
                module.Start(listTypeSource, parameters);

                LoggingService.LogInformation(string.Format("Carregado módulo {0}.", module.Id));
            }

            // CompareExchange with null as both value and comparand never changes the field; it
            // only reads the current handler atomically. A subscriber removed by another thread
            // after this read is still called this time.
            var eventHandler = Interlocked.CompareExchange(ref this.StartFinished, null, null);
            if (eventHandler != null)
                eventHandler();
        }

        private IList<IBootstrapModule> GetModulesByTypes(IEnumerable<Type> moduleTypes)
        {
            IList<IBootstrapModule> modules = new List<IBootstrapModule>();
            foreach (Type module in moduleTypes)
            {
                var moduleItem = Create<IBootstrapModule>(module);
                modules.Add(moduleItem);
            }
            return modules;
        }

        private IEnumerable<string> GetBrokenDependencies(IList<IBootstrapModule> modules)
        {
            var modulesIds = modules.Select(m => m.Id);
            var dependentModules = modules.SelectMany(m => m.DependencyModules).Distinct();
            return dependentModules.Except(modulesIds);
        }

        private IList<IBootstrapModule> OrderByModuleDependency(List<IBootstrapModule> modules)
        {
            ModuleLoader moduleLoader = new ModuleLoader();
            modules = moduleLoader.Load(modules);

            if (moduleLoader.HasCyclicDependencies)
            {
                StringBuilder dependencyTree = new StringBuilder();
                foreach (var dependency in moduleLoader.CyclicDependencies)
                {
                    dependencyTree.AppendFormat("\"{0}\" <--> \"{1}\", ", dependency.Item1, dependency.Item2);
                }

                // Remove last ', '
                dependencyTree.Length -= 2;

                throw new ApplicationException(string.Format("Foram encontradas as seguintes dependências cíclicas: {0}.", dependencyTree));
            }

            return modules;
        }

        /// <summary>
        /// Creates an instance of the given type.
        /// </summary>
        public static T Create<T>(Type typeToCreate, params object[] constructorParameters)
        {
            if (typeToCreate == null)
                throw new ArgumentNullException("typeToCreate");

            try
            {
                // The type must be concrete. GetModulesByTypes passes no arguments, so a module
                // without a public parameterless constructor ends in the ApplicationException
                // below, which keeps the original exception as its inner exception.
                return (T)Activator.CreateInstance(typeToCreate, constructorParameters);
            }
            catch (MissingMethodException ex)
            {
                throw new ApplicationException(string.Format("Não foi possível instanciar o módulo \"{0}\" pois não há construtor sem parâmetros.", typeToCreate.FullName), ex);
            }
        }

        /// <summary>
        /// Loads the types of a given type source.
        /// </summary>
        public static IEnumerable<Type> LoadTypesOf<T>(IEnumerable<ITypeSource> typeSources)
        {
            if (typeSources == null)
                throw new ArgumentNullException("typeSources");

            var exportedTypes = new List<Type>();

            foreach (ITypeSource typeSource in typeSources)
            {
                // Interfaces and abstract classes are skipped even when assignable, and nested
                // types count only if they are nested public.
                exportedTypes.AddRange(typeSource.GetTypes().Where(t => IsTypeOf<T>(t) && t.IsClass && !t.IsAbstract && (t.IsPublic || t.IsNestedPublic)));
            }

            return exportedTypes;
        }

        private static bool IsTypeOf<T>(Type type)
        {
            return !type.IsGenericType && typeof(T).IsAssignableFrom(type);
        }
    }
}
