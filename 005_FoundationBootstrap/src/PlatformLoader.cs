/*
 * Gathers assemblies for a platform run and then starts it. Callers add assemblies directly or
 * through module loaders, and switch feature groups on the shared default module loader through
 * chainable Use methods. Finally Load loads the default loader's files, drops repeated assemblies,
 * and passes one type source per assembly to the platform's Run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Foundation.Bootstrap
{
    public class PlatformLoader : IPlatformLoader
    {
        private readonly List<Assembly> _assemblies;
        private readonly IPlatform _platform;
        private readonly IFoundationModuleLoader _defaultLoader;
        
        internal IExperimentalPlatformLoader ExperimentalPlatformLoader { get; set; }

        public PlatformLoader(IPlatform platform, IFoundationModuleLoader defaultModuleLoader)
        {
            if (platform == null)
                throw new ArgumentNullException("platform");
            if (defaultModuleLoader == null)
                throw new ArgumentNullException("defaultModuleLoader");

            _platform = platform;
            _defaultLoader = defaultModuleLoader;
            _assemblies = new List<Assembly>();
        }

        public void AddModuleLoader(IModuleLoader loader)
        {
            if (loader == null)
                throw new ArgumentNullException("loader");

            // The module loader is asked for its assemblies right away, not at Load, so its own
            // settings must be complete before this call.
            _assemblies.AddRange(loader.Load());
        }

        public void AddAssemblyOf<T>()
        {
            AddAssemblyOfType(typeof(T));
        }

        public void AddAssemblyOfType(Type type)
        {
            _assemblies.Add(type.Assembly);
        }

        public IPlatformLoader UsePersistence()
        {
            _defaultLoader.EnablePersistence();
            return this;
        }

        public IPlatformLoader UseSpecification()
        {
            _defaultLoader.EnableSpecification();
            return this;
        }

        public IPlatformLoader UseTasks()
        {
            _defaultLoader.EnableTasks();
            return this;
        }

        public IPlatformLoader UsePresentation()
        {
            _defaultLoader.EnablePresentation();
            return this;
        }

        public IPlatformLoader UseExperimental(Action<IExperimentalPlatformLoader> loaderExperimental)
        {
            // A loader set on ExperimentalPlatformLoader is used when present. Otherwise a new one
            // wraps the same default loader, so experimental switches land in the same file list
            // that Load reads.
            IExperimentalPlatformLoader loader = this.ExperimentalPlatformLoader ?? new ExperimentalPlatformLoader(_defaultLoader);
            loaderExperimental(loader);
            return this;
        }

        public void Load()
        {
            // Use and UseExperimental calls must come before this, because the default loader's
            // file list is read here.
            _assemblies.AddRange(_defaultLoader.Load());

            ExecutePlataform(_assemblies);
        }

        private void ExecutePlataform(IEnumerable<Assembly> dependencies)
        {
            var singleAssemblies = dependencies.Distinct().ToList();

            var types = singleAssemblies.Select(a => new AssemblyTypeSource(a)).ToList();

            // With no assemblies at all, the platform is not run and nothing is reported.
            if (types.Count > 0)
                _platform.Run(types);
        }

        public IPlatformLoader UseSecurity()
        {
            _defaultLoader.EnableSecurity();
            return this;
        }
    }
}
