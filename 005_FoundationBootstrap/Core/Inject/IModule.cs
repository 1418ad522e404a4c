namespace Foundation.Core.Inject
{
    /// <summary>
    /// A set of bindings that an injector loads.
    /// </summary>
    public interface IModule
    {
        string Name { get; }

        void Load();
    }
}
