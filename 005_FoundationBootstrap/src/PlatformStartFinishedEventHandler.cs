/*
 * Declares a parameterless delegate type returning nothing, for event handlers.
 */
namespace Foundation.Bootstrap
{
	public delegate void PlatformStartFinishedEventHandler();

}
