/*
 * A startup module: its Id, the Ids it needs first, and a start call.
 */
using System.Collections.Generic;

namespace Foundation.Bootstrap
{
    public interface IBootstrapModule
    {
        string Id { get; }

        string[] DependencyModules { get; }

        void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters);
    }
}
