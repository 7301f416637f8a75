/*
 * A Windows Forms dialog, declared as a partial class, that holds controls placed on tab pages for
 * windows, walls, roof, main heating, community heating, secondary heating and water heating. It
 * also holds constants, an apply mode, an edit mode, a property list and a set of fields
 * describing a selected boiler. These fields are instance state, so each form instance keeps its
 * own copy between its methods. Dispose frees the component container first and then hands over to
 * the base Form's cleanup.
 */
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using static Lifespan.Business_Objects.RdSAP2005BusObj;
using static Lifespan.Core.Utilities;

namespace Lifespan
{
	public partial class FormRdSAP2005_BatchApply
		: Form
	{
		/// <summary>
		/// Const fields are copied as literal values into every place that uses them, so changing
		/// one means rebuilding whatever code reads it.
		/// </summary>
		private const string strDefaultItem = "";
		private const double dblEfficiencyCommunity = 80.0;
		private const double dblEfficiencyCommunityHeatPump = 300.0;
		private const string lsYearEW = "2002";
		private const string lsYearScotland = "2003";
		private const string lsYearNI = "2006";
		/// <summary>
		/// Container for non-visual components; Dispose checks it for null before freeing it.
		/// </summary>
		private IContainer components;
		private TabControl InputTabControl;
		private TabPage tabPageWindows;
		private TabPage tabPageWalls;
		private Button Cancel;
		private Button Save;
		private TabPage tabPageRoof;
		private TabPage tabPageMainHeating;
		private TabPage tabPageCommunityHeating;
		private TabPage tabPageSecondaryHeating;
		private TabPage tabPageWaterHeating;
		private TableLayoutPanel tableLayoutPanel3;
		/// <summary>
		/// Controls declared internal can be read and set by other classes in the same assembly,
		/// while the private ones can only be used inside this form.
		/// </summary>
		internal Label Title3;
		internal ComboBox WallInsulationMain;
		internal Label Label38;
		internal ComboBox WallConstructionMain;
		internal Label Label36;
		internal Label Label37;
		internal Panel RoofPanel;
		private TableLayoutPanel tableLayoutPanel7;
		internal Label Label46;
		internal Label Label45;
		internal Label Label48;
		internal ComboBox RoofInsulationThicknessMain;
		internal ComboBox RoofInsulationTypeMain;
		internal Label Label47;
		internal ComboBox RoofConstructionMain;
		private TableLayoutPanel tableLayoutPanel14;
		internal Label Title11;
		private NumericUpDown CHPHeatEfficiency;
		internal Label Label137;
		internal Label Label185;
		private NumericUpDown CHPElectricalEfficiency;
		internal Label Label184;
		internal ComboBox CHPfuel;
		private NumericUpDown CHPFraction;
		internal Label Label181;
		internal Label Label182;
		internal Label Label183;
		internal ComboBox MainsDistributionType;
		private CheckBox ApplyWallsToExtension;
		private CheckBox ApplyRoofToExtension;
		private TableLayoutPanel tableLayoutPanel13;
		internal ComboBox PrimaryHeatingType2RDSAP;
		internal Label Title10;
		internal Label Label132;
		internal ComboBox PrimaryHeatingType1;
		internal Label Label136;
		internal ComboBox BoilerSelect;
		internal Label Label138;
		internal Panel BoilerDatabasePanel;
		private TableLayoutPanel tableLayoutPanel22;
		internal ComboBox BoilerVersion;
		internal Label BoilerVersionTitle;
		internal Label BoilerModelTitle;
		internal ComboBox BoilerModel;
		internal Label BoilerManufacturerTitle;
		internal Label BoilerDatabaseTitle;
		internal ComboBox BoilerManufacturer;
		internal Panel BoilerListPanel;
		private TableLayoutPanel tableLayoutPanel23;
		internal ComboBox PrimaryHeatingType4;
		internal ComboBox PrimaryHeatingType3;
		internal Label BoilerTypeTitle;
		internal Panel MainHeatingPanel;
		private TableLayoutPanel tableLayoutPanel24;
		internal CheckBox MainsGasAvailable;
		internal ComboBox PrimaryHeatingControlType;
		internal Label Label152;
		internal ComboBox NoOfOpenChimneys;
		internal ComboBox MeterType;
		internal Label Label145;
		internal Label Label151;
		internal Label Label147;
		internal Label Label148;
		internal Label Label35;
		internal ComboBox FlueType;
		internal ComboBox PrimaryHeatingEmitterType;
		internal Label Label149;
		internal Label Label150;
		internal CheckBox FanAssistedPresent;
		internal TextBox BoilerEfficiency;
		internal TextBox WaterHeatingType;
		private TableLayoutPanel tableLayoutPanel16;
		internal Label Title13;
		internal TextBox WaterHeatingFuel;
		internal ComboBox WaterHeatingTypeRDSAP;
		internal Label Label155;
		internal CheckBox SolarHeatingPresent;
		internal Label Label5;
		internal Label Label163;
		internal Label Label158;
		internal Label Label162;
		internal CheckBox CylinderStatPresent;
		internal Label Label157;
		internal Label Label161;
		internal ComboBox CylinderSize;
		internal ComboBox CylinderInsulationThickness;
		internal Label Label159;
		internal Label Label160;
		internal ComboBox CylinderInsulationType;
		internal TextBox FuelCodeWater;
		internal TextBox HeatingCodeWater;
		private TableLayoutPanel tableLayoutPanel15;
		internal Label Title12;
		internal Label Label153;
		internal ComboBox SecondaryHeatingType1;
		internal ComboBox SecondaryHeatingType2;
		internal Label Label154;
		internal TextBox FuelCodeSecondary;
		internal TextBox HeatingCodeSecondary;
		private TableLayoutPanel tableLayoutPanel8;
		internal Button DoubleGlazingPercentageMain100;
		internal CheckBox DoubleGlazingMultipleMain;
		internal Label Title6;
		internal Label Label24;
		internal Label Label2;
		internal Label Label55;
		internal ComboBox WindowAreaMain;
		internal Label Label65;
		internal Label Label25;
		internal Label Label60;
		internal ComboBox DoubleGlazingInstalledMain;
		internal ComboBox DoubleGlazingTypeMain;
		internal ComboBox DoubleGlazingPercentageMain;
		internal Label Label11;
		internal ComboBox WallInsulationEvidenceMain;
		internal Label Label156;
		internal CheckBox RoofAccessMain;
		internal Label Label186;
		internal CheckBox RoofInsulationExtraMain;
		internal Label Label187;
		internal ComboBox RoofInsulationEvidenceMain;
		/// <summary>
		/// These four fields describe how and to what the form applies its edits; they keep their
		/// default values (null, zero or the enum's zero value) until assigned.
		/// </summary>
		private BatchApplyMode ApplyMode;
		private EditMode editmode;
		private paApply intApply;
		/// <summary>
		/// ArrayList is non-generic, so its items are stored as object and must be cast back to
		/// their real type when read; a wrong cast fails at run time, not at compile time.
		/// </summary>
		private ArrayList PropertyList;
		/// <summary>
		/// The fields from here down hold the current boiler selection and its derived values as
		/// form state. Until they are assigned, strings are null, numbers are zero and flags are
		/// false, so code reading them must handle those defaults.
		/// </summary>
		private string objSelectedBoilerDatabaseDate;
		private int intSelectedGroup;
		private double dblSelectedStoreVolume;
		/// <summary>
		/// This is declared as short, so it holds whole numbers from -32768 to 32767 only.
		/// </summary>
		private short intSelectedStoreInsulationThickness;
		private double dblSelectedBoilerEfficiency;
		private bool fSelectedWarmAir;
		private bool fSelectedFanAssisted;
		private bool fSelectedCondensing;
		private bool fSelectedAutoFanAssisted;
		private bool fSelectedAutoCombi;
		private bool fSelectedCombi;
		private bool fSelectedStorageCombi;
		private string BoilerCode;
		private string BoilerDatabaseVersion;
		private string BoilerDatabaseDate;
		private string BoilerTableName;
		private string HeatingCodePrimary;
		private string FuelCodePrimary;
		private string SaveMeterType;
		/// <summary>
		/// These codes are stored as long, giving them a 64-bit range rather than the 32-bit range
		/// of int.
		/// </summary>
		private long lngSelectedBoilerCode;
		private long lngSelectedManufacturerCode;

		/// <summary>
		/// Standard dispose pattern: disposing is true for an explicit Dispose call and false when
		/// called from a finalizer, so managed components are released only when it is true.
		/// base.Dispose runs in both cases so the Form's own handle and child controls are still
		/// released.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null) {
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}
	}
}
