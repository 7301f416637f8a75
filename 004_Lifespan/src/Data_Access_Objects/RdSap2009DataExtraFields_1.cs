/*
 * A mutable value-type record of rating values, bands held as strings, and flags; in a default
 * instance the string fields are null and the numbers are zero.
 */
namespace Lifespan.Data_Access_Objects
{
	public struct RdSap2009DataExtraFields_1
	{
		public double TERrating;

		public double TERvalue;

		public double DERvalue;

		public string EIband;

		public short EIrating;

		public double EIvalue;

		public string SAPband;

		public double SAPvalue;

		public double CO2emissions;

		public string SAPsystem;

		public bool BasementPresent;

		public short LELpercentage;
	}
}
