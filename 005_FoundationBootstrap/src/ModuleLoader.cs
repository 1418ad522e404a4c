using System;
using System.Collections.Generic;
using System.Linq;

namespace Foundation.Bootstrap
{
    /// <summary>
    /// Orders modules so that each one comes after the modules it depends on and records circular
    /// pairs. Instances keep state, so use a new one for each list.
    /// </summary>
    public class ModuleLoader
    {
        public ModuleLoader()
        {
            CyclicDependencies = new List<Tuple<string, string>>();
        }

        public IList<Tuple<string, string>> CyclicDependencies
        {
            get;
            private set;
        }

        public bool HasCyclicDependencies
        {
            get { return CyclicDependencies.Count > 0; }
        }

        /// <summary>
        /// Ordena os módulos por dependência
        /// e throws an exception if circular parenting is found
        /// </summary>
        /// <returns>List of modules in sorted order, depended on first.</returns>
        public List<IBootstrapModule> Load(List<IBootstrapModule> modules)
        {
            return ModuleSort(modules);
        }

        public List<IBootstrapModule> ModuleSort(List<IBootstrapModule> modules)
        {
            CheckForCyclicReferences(modules);

            // Sort would never finish on a cycle, so it must not run when one was found.
            if (HasCyclicDependencies)
                throw new InvalidOperationException("Existem referências cíclicas nesta lista de módulos, impossível ordenar! Verifique a lista de módulos e procure por módulos que referenciam um ao outro, direta ou indiretamente.");

            return Sort(modules);
        }

        /// <summary>
        /// Performs the actual sort using as simple a sort as possible.
        /// 
        /// This is not a true topological sort. It is a simple directed
        /// dependency sorter.
        /// 
        /// Things work because each step adds modules that have dependencies
        /// that are all already in the list OR that have no dependencies.
        /// </summary>
        private static List<IBootstrapModule> Sort(IEnumerable<IBootstrapModule> modules)
        {         
            // Modules with fewer dependencies go first, so most are placed in the first pass.
            List<IBootstrapModule> todoModules = modules.OrderBy(m => m.DependencyModules.Length).ToList();
            // Modules still to place, despite the name.
            List<IBootstrapModule> doneModules = todoModules.ToList();
             
            List<IBootstrapModule> output = new List<IBootstrapModule>();

            do
            {
                foreach (IBootstrapModule module in todoModules)
                {
                    // Passes repeat until every module is placed. This ends only if every
                    // dependency Id is in the list, with case ignored here, and there is no cycle.
                    if (doneModules.Contains(module))
                    {
                        bool everythingFound = true;

                        if (module.DependencyModules.Length > 0)
                        {
                            for (int i = 0; i <= module.DependencyModules.Length - 1; i++)
                            {
                                bool found = output.Any(p => 
                                    {
                                        return p.Id.Equals(module.DependencyModules[i], StringComparison.OrdinalIgnoreCase);
                                    });
                                
                                if (!found)
                                    everythingFound = false;
                            }
                        }
                        if(everythingFound)
                        {
                            output.Add(module);
                            doneModules.Remove(module);
                        }                        
                    }
                }
            } while (doneModules.Count > 0);
           
            return output;
        }

        /// <summary>
        /// Attempts to find any circular references.
        /// 
        /// Set the internal state flag HasCyclicDependencies
        /// if a cyclic dependency is found.
        /// </summary>
        /// <param name="modules">List of modules</param>
        public void CheckForCyclicReferences(List<IBootstrapModule> modules)
        {
            // Each top-level module starts with an empty path; scannedModules is shared so each
            // module is walked only once.
            if (modules == null) 
                throw new ArgumentNullException("modules");

            List<IBootstrapModule> scannedModules = new List<IBootstrapModule>();
            List<IBootstrapModule> moduleDependencyTree = new List<IBootstrapModule>();

            foreach (var m in modules)
            {
                if (!scannedModules.Contains(m))
                    CheckCyclic(m, modules, scannedModules, moduleDependencyTree);

                //a cada execução do laço reinicia o array
                moduleDependencyTree = new List<IBootstrapModule>();
            }
        }

        /// <summary>
        /// Trawls the dependency tree of a module attempting to detect
        /// circular dependencies.
        /// </summary>
        /// <param name="module">The module to be checked recursively.</param>
        /// <param name="modules">A master list of all the modules.</param>
        /// <param name="scannedModules">An array of modules that have been scanned
        /// in this CheckForCyclicReferences call. This exists for performance
        /// reasons only and allows the code to not have to rescan the same
        /// module twice.</param>
        /// <param name="moduleDependencyTree">With each recursion it passes an
        /// array of modules that represent the scan path. When a module is 
        /// already in the moduleDependencyTree it is assumed to be a cyclic
        /// dependency.</param>
        private void CheckCyclic(
            IBootstrapModule module
            , List<IBootstrapModule> modules
            , List<IBootstrapModule> scannedModules
            , List<IBootstrapModule> moduleDependencyTree)
        {
            // guarantees this thread does not loop infinitely with an
            // array of scanned modules.
            scannedModules.Add(module);
            moduleDependencyTree.Add(module);

            IBootstrapModule depMod;
            string[] dependencyModules = module.DependencyModules;
            foreach (var dependencyModule in dependencyModules)
            {
                // Ids are matched exactly here but with case ignored in Sort. A dependency absent
                // from modules gives null and the depMod check below throws, so missing
                // dependencies must be rejected before this runs.
                depMod = modules.FirstOrDefault(m => m.Id.Equals(dependencyModule, System.StringComparison.Ordinal));
                
                // A module that lists itself is recorded as a pair with itself.
                if (module.DependencyModules.Contains(module.Id, StringComparer.Ordinal))
                {
                    AppendCyclicDependency(module, module);
                }

                // Direct two-way dependency, recorded even when depMod was already scanned.
                if (depMod.DependencyModules.Contains(module.Id, StringComparer.Ordinal))
                {
                    AppendCyclicDependency(module, depMod);
                }

                if (moduleDependencyTree.Contains(depMod))
                {
                    AppendCyclicDependency(module, depMod);
                }

                if (scannedModules.Contains(depMod) == false)
                {
                    // Each branch gets its own copy of the path, so sibling branches do not see
                    // each other's modules as ancestors.
                    List<IBootstrapModule> dependentDependencyModules = moduleDependencyTree.ToList();
                    CheckCyclic(depMod, modules, scannedModules, dependentDependencyModules);
                }
            }
        }

        /// <summary>
        /// Adds a pair to the list of all circular module master/dependency references.
        /// </summary>
        /// <param name="module">The module being checked.</param>
        /// <param name="dependentModule">The module that it is dependent upon.</param>
        private void AppendCyclicDependency(IBootstrapModule module, IBootstrapModule dependentModule)
        {
            // if we haven't already added this module to the list of cyclic 
            // dependencies, add it now.
            bool alreadyListed = CyclicDependencies.Any(d => d.Item1.Equals(module.Id, StringComparison.Ordinal) && d.Item2.Equals(dependentModule.Id, StringComparison.Ordinal) ||
                d.Item1.Equals(dependentModule.Id, StringComparison.Ordinal) && d.Item2.Equals(module.Id, StringComparison.Ordinal));

            if (!alreadyListed)
            {
                Tuple<string, string> moduleDependency = Tuple.Create(module.Id, dependentModule.Id);
                CyclicDependencies.Add(moduleDependency);
            }
        }
    }
}
