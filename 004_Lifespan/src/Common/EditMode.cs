/*
 * Two edit modes; default(EditMode) is Create, the zero value.
 */
namespace Lifespan.Common
{
	public enum EditMode
	{
		Create = 0,
		Update = 1
	}
}
