/*
 * Holds fixed labels naming where a boiler, gas fire or window figure came from, and codes 1 to 7
 * for heating control categories.
 */
using System;

namespace Lifespan
{
	public partial class SAP2005
	{
		public const String BOILER_SOURCE_LIST = "SAP 2005 Table 4b";
		/// <summary>
		/// This label begins each of the four fuel-specific database labels below.
		/// </summary>
		public const String BOILER_SOURCE_DATABASE = "Boiler Efficiency Database";
		public const String BOILER_SOURCE_DATABASE_GAS = "Boiler Efficiency Database (Gas-LPG-Oil)";
		public const String BOILER_SOURCE_DATABASE_SOLID_FUEL = "Boiler Efficiency Database (Solid Fuel)";
		public const String BOILER_SOURCE_DATABASE_COOKER = "Boiler Efficiency Database (Cooker Boilers)";
		public const String BOILER_SOURCE_DATABASE_COGEN = "Boiler Efficiency Database (Micro-Cogeneration)";
		/// <summary>
		/// Same text as GASFIRE_SOURCE_MANUFACTURER, so the string alone can't show which kind of
		/// source it was; the window label ends in "Values".
		/// </summary>
		public const String BOILER_SOURCE_MANUFACTURER = "Manufacturers Declared Value";

		public const String GASFIRE_SOURCE_LIST = "SAP 2005 Table 4a";
		public const String GASFIRE_SOURCE_MANUFACTURER = "Manufacturers Declared Value";

		public const String WINDOW_SOURCE_LIST = "SAP 2005 Table 6e";
		public const String WINDOW_SOURCE_BFRC = "BFRC Declared Values";
		public const String WINDOW_SOURCE_MANUFACTURER = "Manufacturers Declared Values";

		/// <summary>
		/// Codes run consecutively from 1, ending with 7 for other control types.
		/// </summary>
		public const int ControlTypeBoiler = 1;
		public const int ControlTypeHeatPump = 2;
		public const int ControlTypeCommunity = 3;
		public const int ControlTypeElectricStorage = 4;
		public const int ControlTypeWarmAir = 5;
		public const int ControlTypeRoomHeater = 6;
		public const int ControlTypeOther = 7;
	}
}
