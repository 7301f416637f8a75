/*
 * Two string fields, both null in a default-constructed instance.
 */
namespace Lifespan.Data_Access_Objects
{
	public struct RdSap2009DataExtraFields_2
	{
		public string BasementFloorInsulation;

		public string BasementFloorInsulationEvidence;
	}
}
