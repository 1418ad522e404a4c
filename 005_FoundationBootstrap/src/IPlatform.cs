/*
 * Declares Run overloads taking either assembly names or type sources.
 */
namespace Foundation.Bootstrap
{
	using System.Collections.Generic;
	
	public interface IPlatform
	{
		void Run(params string[] assemblyNames);
		void Run(IEnumerable<ITypeSource> typeSources);
	}
}
