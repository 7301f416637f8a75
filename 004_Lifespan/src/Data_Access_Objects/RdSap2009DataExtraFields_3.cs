/*
 * A flat mutable value-type record that mixes basement measurements, glazing figures for the main
 * part and the extensions, heating counts, contact names and an Updated flag; a default instance
 * has zeros, false and nulls.
 */
namespace Lifespan.Data_Access_Objects
{
	public struct RdSap2009DataExtraFields_3
	{
		public double BasementFloorArea;

		public double BasementFloorHeight;

		public double BasementFloorPerimeter;

		public bool ConservatoryPresent;

		public double CHPFraction;

		public bool PVpresent;

		public short PVpercentage;

		public string ConsultantName;

		public string DoubleGlazingInstalledExtension;

		public short DoubleGlazingPercentageExtension;

		public string ImmersionType;

		/// <summary>
		/// Window areas for the extensions are held as strings, unlike the glazing areas further
		/// down, which are doubles.
		/// </summary>
		public string WindowAreaExtension2;

		public string SurveyorName;

		public string Telephone;

		public string WindowAreaExtension;

		public short NoOfOpenFlues;

		public short NoOfGasFires;

		public double SolarHeatingCylinderSize;

		public bool CommunityHeatingKnown;

		public short DoubleGlazingPercentageExtension2;

		public string DoubleGlazingInstalledExtension2;

		public double DoubleGlazingAreaMain;

		public double SingleGlazingAreaMain;

		public double DoubleGlazingAreaExtension;

		public double SingleGlazingAreaExtension;

		public double SAPValueOld;

		public double EIValueOld;

		public int CloneType;

		public string Comments;

		public bool Updated;
	}
}
