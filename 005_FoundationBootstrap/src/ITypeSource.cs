/*
 * Declares a provider whose single method returns an array of types.
 */
using System;

namespace Foundation.Bootstrap
{
	public interface ITypeSource
	{
		Type[] GetTypes();
	}
}
