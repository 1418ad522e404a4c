/*
 * Every ModuleBase's bindings are merged into one map, and a later module overwrites an earlier
 * one for the same service. Any other IModule only has its Load called, which adds nothing to that
 * map. Resolution recurses through constructor parameters with one set of the implementations
 * being built, which is how a cycle is detected.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;

namespace Foundation.Core.Inject
{
    /// <summary>
    /// Resolves a service to its bound class, or a concrete class to itself, and builds it through its
    /// public constructor with the most parameters that can all be resolved (constructor injection across
    /// all the modules). Every resolution makes new instances.
    /// </summary>
    internal sealed class Injector : IInjector
    {
        private readonly Dictionary<Type, Type> _bindings = new Dictionary<Type, Type>();

        public Injector(IEnumerable<IModule> modules)
        {
            foreach (IModule module in modules)
            {
                var moduleBase = module as ModuleBase;
                if (moduleBase == null)
                {
                    // Load runs, but nothing it does can reach _bindings, because only ModuleBase
                    // exposes its bindings.
                    module.Load();
                    continue;
                }

                foreach (KeyValuePair<Type, Type> binding in moduleBase.GetBindings())
                {
                    // The indexer overwrites, so the last module to bind a service wins.
                    _bindings[binding.Key] = binding.Value;
                }
            }
        }

        public T Resolve<T>()
        {
            return (T)Resolve(typeof(T));
        }

        public object Resolve(Type type)
        {
            if (type == null)
                throw new ArgumentNullException("type");

            // Each top-level call starts an empty in-progress set, so separate resolutions never
            // see each other's types.
            return Resolve(type, new HashSet<Type>());
        }

        private object Resolve(Type type, HashSet<Type> resolving)
        {
            Type implementation;
            if (!_bindings.TryGetValue(type, out implementation))
            {
                // An unbound type is built as itself only when it is a concrete, closed, non-array
                // reference class other than string.
                if (type.IsInterface || type.IsAbstract || type.ContainsGenericParameters || type.IsValueType || type.IsArray || type == typeof(string))
                    throw new InjectException(string.Format("Não há implementação configurada para o tipo {0}.", type.FullName));

                implementation = type;
            }

            // The set holds implementations, not requested types. Example: A needs B and B needs
            // A, so the set goes {A}, then {A, B}; adding A again fails and this throws.
            if (!resolving.Add(implementation))
                throw new InjectException(string.Format("Dependência circular ao criar o tipo {0}.", implementation.FullName));

            try
            {
                return Construct(implementation, resolving);
            }
            finally
            {
                // Removed on the way out, so a constructor taking two parameters of the same type
                // is not mistaken for a cycle.
                resolving.Remove(implementation);
            }
        }

        private object Construct(Type implementation, HashSet<Type> resolving)
        {
            // OrderByDescending is stable, so constructors with the same parameter count keep the
            // order reflection gave them.
            ConstructorInfo[] constructors = implementation.GetConstructors(BindingFlags.Instance | BindingFlags.Public)
                .OrderByDescending(c => c.GetParameters().Length)
                .ToArray();

            if (constructors.Length == 0)
                throw new InjectException(string.Format("O tipo {0} não possui construtor público.", implementation.FullName));

            InjectException lastError = null;
            foreach (ConstructorInfo constructor in constructors)
            {
                ParameterInfo[] parameters = constructor.GetParameters();
                var arguments = new object[parameters.Length];
                try
                {
                    for (int i = 0; i < parameters.Length; i++)
                    {
                        arguments[i] = Resolve(parameters[i].ParameterType, resolving);
                    }
                }
                catch (InjectException ex)
                {
                    lastError = ex;
                    continue;
                }

                try
                {
                    return constructor.Invoke(arguments);
                }
                catch (TargetInvocationException ex)
                {
                    // The constructor's own failure reaches the caller as it was thrown.
                    ExceptionDispatchInfo.Capture(ex.InnerException).Throw();
                    // Never reached at run time; it only satisfies the compiler, which does not
                    // know Throw always throws.
                    throw;
                }
            }

            // Reached only when no constructor could get all its arguments. The inner exception is
            // the failure of the last constructor tried, the one with the fewest parameters.
            throw new InjectException(string.Format("Não foi possível resolver os parâmetros do construtor do tipo {0}.", implementation.FullName), lastError);
        }
    }
}
