/*
 * Declares a loader whose single method returns a sequence of assemblies.
 */
using System.Collections.Generic;
using System.Reflection;

namespace Foundation.Bootstrap
{
	public interface IModuleLoader
	{
		IEnumerable<Assembly> Load();
	}
}
