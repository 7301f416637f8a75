/*
 * Eight input kinds numbered 0 to 7; the default value is Alphanumeric.
 */
namespace Lifespan.Common
{
	public enum InputType
	{
		Alphanumeric = 0,
		Numeric = 1,
		Integer = 2,
		PositiveInteger = 3,
		EmailAddress = 4,
		FreeText = 5,
		Date = 6,
		Boolean = 7
	}
}
