/*
 * Declares platform configuration: chainable Use methods, module and assembly registration, and
 * Load.
 */
using System;

namespace Foundation.Bootstrap
{
	public interface IPlatformLoader
	{
		void Load();
		void AddModuleLoader(IModuleLoader loader);
		IPlatformLoader UsePersistence();
		IPlatformLoader UseSpecification();
		IPlatformLoader UseTasks();
		IPlatformLoader UsePresentation();
		/// <summary>
		/// Takes a callback that receives the experimental loader interface.
		/// </summary>
		IPlatformLoader UseExperimental(Action<IExperimentalPlatformLoader> experimentalLoader);
		IPlatformLoader UseSecurity();
		void AddAssemblyOf<T>();
		void AddAssemblyOfType(Type type);
	}
}
