namespace Foundation.Core.Inject
{
    public static class InjectFactory
    {
        /// <summary>
        /// Builds an injector with the bindings of the given modules (a later module's binding of the same
        /// service wins). Without modules it still builds concrete classes.
        /// </summary>
        public static IInjector CreateInjector(params IModule[] modules)
        {
            return new Injector(modules ?? new IModule[0]);
        }
    }
}
