/*
 * Four HTTP verbs as a local enum; the default value is GET.
 */
namespace Lifespan.Core
{
	public enum HttpMethod
	{
		GET = 0,
		PUT = 1,
		POST = 2,
		DELETE = 3
	}
}
