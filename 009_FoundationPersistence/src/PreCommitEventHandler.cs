using System.Collections.Generic;

// ReSharper disable once CheckNamespace
namespace Foundation.Persistence
{
    /// <summary>
    /// Gets the data manipulated in the transaction before commit.
    /// </summary>
    public delegate void PreCommitEventHandler(IList<ManipulatedData> commitData);
}
