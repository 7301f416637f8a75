/*
 * Five check modes; None is 4, so default(CheckMode) is SelectedProperty.
 */
namespace Lifespan
{
	public enum CheckMode
	{
		SelectedProperty = 0,
		AddressList = 1,
		Resurvey = 2,
		TemplateSurvey = 3,
		None = 4
	}
}
