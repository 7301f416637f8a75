/*
 * Chooses outstanding works, completed works or both, numbered 0 to 2.
 */
namespace Lifespan.Business_Objects
{
	public enum IncludeWorksOptions
	{
		OutstandingWorks = 0,
		CompletedWorks = 1,
		OutstandingAndCompletedWorks = 2
	}
}
