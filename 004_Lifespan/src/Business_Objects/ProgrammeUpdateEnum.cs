/*
 * Four import progress markers numbered 0 to 3, from the start of the import to its completion.
 */
namespace Lifespan.Business_Objects
{
	public enum ProgrammeUpdateEnum
	{
		ImportStarted = 0,
		ProgrammeImportStart = 1,
		ProgrammeImportFinish = 2,
		ImportComplete = 3
	}
}
