/*
 * Contract for a handler given a list of ManipulatedData records to process.
 */
using System.Collections.Generic;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    public interface ITransactionPreCommitHandler
    {
        void HandleData(IList<ManipulatedData> manipulatedData);
    }
}
