namespace Foundation.Core
{
    /// <summary>
    /// An object that attaches itself to an owner, usually an ExtensibleContext, and can detach again.
    /// </summary>
    public interface IExtension<T>
    {
        void Attach(T owner);

        void Detach(T owner);
    }
}
