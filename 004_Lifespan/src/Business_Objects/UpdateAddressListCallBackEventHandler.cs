/*
 * Delegate type for handlers that take a sender and UpdateAddressListCallBackEventArgs.
 */
namespace Lifespan.Business_Objects
{
	public delegate void UpdateAddressListCallBackEventHandler(object sender, UpdateAddressListCallBackEventArgs e);
}
