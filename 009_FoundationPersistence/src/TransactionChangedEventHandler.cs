// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Gets the transaction whose state changed.
    /// </summary>
    public delegate void TransactionChangedEventHandler(ITransaction transaction);
}
