/*
 * Names fifteen appliance lookup tables, numbered 0 to 14; default(ApplianceLookUpTable) is
 * Appliance, the zero value.
 */
namespace Lifespan.Data_Access_Objects
{
	public enum ApplianceLookUpTable
	{
		Appliance = 0,
		Appliance_Type = 1,
		Brand_Name = 2,
		Company = 3,
		Engineer = 4,
		Flue_Type = 5,
		Fuel_Type = 6,
		Installed = 7,
		Location_1 = 8,
		Location_2 = 9,
		Model_Name = 10,
		System_Type = 11,
		Valve_Type = 12,
		Version = 13,
		Warranty = 14
	}
}
