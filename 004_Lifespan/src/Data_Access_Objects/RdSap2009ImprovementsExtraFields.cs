/*
 * Potential SAP, EI and CO2 figures as a value-type record; the ratings here are int, while the
 * matching ratings in RdSap2009DataExtraFields_1 are short.
 */
namespace Lifespan.Data_Access_Objects
{
	public struct RdSap2009ImprovementsExtraFields
	{
		public double S_Potential_SAPvalue;

		public int S_Potential_SAPrating;

		public string S_Potential_SAPband;

		public double S_Potential_EIvalue;

		public int S_Potential_EIrating;

		public string S_Potential_EIband;

		public double S_Potential_CO2emissions;

		public double S_Potential_EnergyCost;

		public double S_Potential_PrimaryEnergy;
	}
}
