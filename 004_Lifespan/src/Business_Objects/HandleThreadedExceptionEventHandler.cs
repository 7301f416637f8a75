/*
 * Delegate type for handlers that take a sender and HandleThreadedExceptionEventArgs.
 */
namespace Lifespan.Business_Objects
{
	public delegate void HandleThreadedExceptionEventHandler(object sender, HandleThreadedExceptionEventArgs e);
}
