namespace Foundation.Core.Inject
{
    /// <summary>
    /// The second half of <c>Bind&lt;T&gt;().ToClass&lt;TImpl&gt;()</c>.
    /// </summary>
    public interface IBindingSyntax<T>
    {
        void ToClass<TImpl>() where TImpl : T;
    }
}
