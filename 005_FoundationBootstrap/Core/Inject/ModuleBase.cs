/*
 * GetBindings runs Load lazily under a lock, with _loading as the target that Bind writes into,
 * and publishes the result as _bindings only when Load returns normally. If Load throws, _bindings
 * stays null and the next GetBindings runs Load again from an empty map. Outside that window
 * _loading is null, so Bind throws.
 */
using System;
using System.Collections.Generic;

namespace Foundation.Core.Inject
{
    /// <summary>
    /// A module whose Load declares bindings with Bind&lt;T&gt;().ToClass&lt;TImpl&gt;(). Load runs once per
    /// instance; injectors built later from the same instance reuse its bindings. Binding the same
    /// service again replaces the earlier class.
    /// </summary>
    public abstract class ModuleBase : IModule
    {
        private readonly object _sync = new object();
        private Dictionary<Type, Type> _bindings;
        private Dictionary<Type, Type> _loading;

        public abstract string Name { get; }

        public abstract void Load();

        protected IBindingSyntax<T> Bind<T>()
        {
            // Calls to Bind from anywhere but Load inside GetBindings end up here.
            if (_loading == null)
                throw new InvalidOperationException(string.Format("O módulo {0} só pode declarar ligações durante o Load.", Name));

            return new BindingSyntax<T>(_loading);
        }

        internal IDictionary<Type, Type> GetBindings()
        {
            lock (_sync)
            {
                if (_bindings == null)
                {
                    _loading = new Dictionary<Type, Type>();
                    try
                    {
                        Load();
                        // Assigned after Load returns, so a failed Load never leaves a partial map
                        // behind.
                        _bindings = _loading;
                    }
                    finally
                    {
                        // Cleared whether Load succeeded or not, so Bind is closed again.
                        _loading = null;
                    }
                }
                return _bindings;
            }
        }

        private sealed class BindingSyntax<T> : IBindingSyntax<T>
        {
            private readonly IDictionary<Type, Type> _bindings;

            public BindingSyntax(IDictionary<Type, Type> bindings)
            {
                _bindings = bindings;
            }

            public void ToClass<TImpl>() where TImpl : T
            {
                // Overwrites, so when Load binds the same service twice the later ToClass wins.
                _bindings[typeof(T)] = typeof(TImpl);
            }
        }
    }
}
