using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
	public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
	{
	
		#region Constants
	
		private const int intCommunityIndex = 10;
		private const int intFlatsIndex = 15;
	
		#endregion Constants
	
		#region IDE Generated Members

		internal System.Windows.Forms.ComboBox PrimaryHeatingType3;
		
		internal System.Windows.Forms.ComboBox PrimaryHeatingType4;
		
		internal System.Windows.Forms.ComboBox PrimaryHeatingEmitterType;
		
		internal System.Windows.Forms.ComboBox BoilerSelect;
		
		internal System.Windows.Forms.ComboBox FlueType;
		
		internal System.Windows.Forms.ComboBox MeterType;
		
		internal System.Windows.Forms.ComboBox PrimaryHeatingControlType;
		
		internal System.Windows.Forms.ComboBox PrimaryHeatingType1;
		
		internal System.Windows.Forms.ComboBox BoilerManufacturer;
		
		internal System.Windows.Forms.ComboBox BoilerModel;
		
		internal System.Windows.Forms.ComboBox BoilerVersion;
		
		internal System.Windows.Forms.ComboBox CHPfuel;
		
		internal System.Windows.Forms.ComboBox MainsDistributionType;
		
		internal System.Windows.Forms.ComboBox SecondaryHeatingType2;
		
		internal System.Windows.Forms.ComboBox SecondaryHeatingType1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_6;
		
		internal System.Windows.Forms.MenuItem MenuItem1_7_1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_7_2;
		
		internal System.Windows.Forms.MenuItem MenuItem1_7_3;
		
		internal System.Windows.Forms.MenuItem MenuItem1_5_1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_5_2;
		
		internal System.Windows.Forms.MenuItem MenuItem1_5_3;
		
		internal System.Windows.Forms.MenuItem MenuItem1_11;
		
		internal System.Windows.Forms.MenuItem MenuItem1_12;
		
		internal System.Windows.Forms.MenuItem MenuItem1_13;
		
		internal System.Windows.Forms.MenuItem MenuItem1_10;
		
		internal System.Windows.Forms.MenuItem MenuItem1_2;
		
		internal System.Windows.Forms.MenuItem MenuItem1_3_1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_3_2;
		
		internal System.Windows.Forms.MenuItem MenuItem1_3_3;
		
		internal System.Windows.Forms.MenuItem MenuItem1_1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_4_1;
		
		internal System.Windows.Forms.MenuItem MenuItem1_4_2;
		
		internal System.Windows.Forms.MenuItem MenuItem1_4_3;
		
		internal System.Windows.Forms.MenuItem MenuItem1_14;
		
		internal System.Windows.Forms.MenuItem MenuItem1_15;
		
		internal System.Windows.Forms.MenuItem MenuItem1_16;
		
		internal System.Windows.Forms.ComboBox LELpercentage;
		
		internal System.Windows.Forms.ComboBox ConservatoryHeight;
		
		internal System.Windows.Forms.ComboBox BlockFloorType;
		
		internal System.Windows.Forms.ComboBox BlockCorridorType;
		
		internal System.Windows.Forms.ComboBox AgeBandRoofExtension;
		
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension;
		
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension;
		
		internal System.Windows.Forms.ComboBox RoofConstructionExtension;
		
		internal System.Windows.Forms.ComboBox WallInsulationExtension;
		
		internal System.Windows.Forms.ComboBox WallConstructionExtension;
		
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension;
		
		internal System.Windows.Forms.ComboBox AgeBandExtension;
		
		internal System.Windows.Forms.ComboBox AgeBandRoof;
		
		internal System.Windows.Forms.ComboBox RoofInsulationTypeMain;
		
		internal System.Windows.Forms.ComboBox RoofConstructionMain;
		
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessMain;
		
		internal System.Windows.Forms.ComboBox WallInsulationExtension2;
		
		internal System.Windows.Forms.ComboBox WallConstructionExtension2;
		
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension2;
		
		internal System.Windows.Forms.ComboBox DoubleGlazingInstalledMain;
		
		internal System.Windows.Forms.ComboBox DoubleGlazingPercentageMain;
		
		internal System.Windows.Forms.ComboBox WindowAreaMain;
		
		internal System.Windows.Forms.ComboBox AgeBandExtension2;
		
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension2;
		
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension2;
		
		internal System.Windows.Forms.ComboBox RoofConstructionExtension2;
		
		internal System.Windows.Forms.ComboBox WallInsulationMain;
		
		internal System.Windows.Forms.ComboBox WallConstructionMain;
		
		internal System.Windows.Forms.TabControl InputTabControl;
		
		internal System.Windows.Forms.ComboBox NoOfHeatedRooms;
		
		internal System.Windows.Forms.ComboBox NoOfRooms;
		
		internal System.Windows.Forms.ComboBox DwellingType2;
		
		internal System.Windows.Forms.ComboBox DwellingType1;
		
		internal System.Windows.Forms.ComboBox WallConstructionAlt;
		
		internal System.Windows.Forms.ComboBox WallInsulationAlt;
		
		internal System.Windows.Forms.ComboBox WallLocationAlt;
		
		internal System.Windows.Forms.ComboBox NoOfStoreys;
		
		internal System.Windows.Forms.ComboBox AgeBandMain;
		
		internal System.Windows.Forms.ComboBox DimensionType;
		
		private System.Windows.Forms.NumericUpDown WallAreaAlt;
		
		private System.Windows.Forms.NumericUpDown GroundFloorAreaExtension;
		
		private System.Windows.Forms.NumericUpDown GroundFloorAreaExtension2;
		
		private System.Windows.Forms.NumericUpDown ConservatoryPerimeter;
		
		private System.Windows.Forms.NumericUpDown ConservatoryArea;
		
		private System.Windows.Forms.NumericUpDown CHPElectricalEfficiency;
		
		private System.Windows.Forms.NumericUpDown CHPFraction;
		
		private System.Windows.Forms.NumericUpDown CHPHeatEfficiency;
		
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceAlt;
		
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceMain;
		
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceMain;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceMain;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessMain;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeMain;
		
		internal System.Windows.Forms.ComboBox FirstFloorInsulationEvidence;
		
		internal System.Windows.Forms.ComboBox FirstFloorInsulation;
		
		internal System.Windows.Forms.ComboBox GroundFloorConstruction;
		
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidence;
		
		internal System.Windows.Forms.ComboBox GroundFloorInsulation;
		
		internal System.Windows.Forms.ComboBox BasementFloorInsulationEvidence;
		
		internal System.Windows.Forms.ComboBox BasementFloorInsulation;
		
		internal System.Windows.Forms.ComboBox GroundFloorConstructionExtension;
		
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidenceExtension;
		
		internal System.Windows.Forms.ComboBox GroundFloorInsulationExtension;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeExtension;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceExtension;
		
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessExtension;
		
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension;
		
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension;
		
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension2;
		
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension2;
		
		internal System.Windows.Forms.ComboBox DoubleGlazingTypeMain;
		
		internal System.Windows.Forms.ComboBox TransactionType;
		
		internal System.Windows.Forms.ComboBox ConservatoryType;
		
		internal System.Windows.Forms.ComboBox PrimaryHeatingType2RDSAP;
		
		internal System.Windows.Forms.ComboBox WaterHeatingTypeRDSAP;
		
		private System.Windows.Forms.ComboBox RPD;

		#endregion IDE Generated Members
	
		private LogFile mLogs;
	
		private void ClearMenuItems()
		{
			MenuItem1_1.Checked = false;
			MenuItem1_2.Checked = false;
			MenuItem1_3_1.Checked = false;
			MenuItem1_3_2.Checked = false;
			MenuItem1_3_3.Checked = false;
			MenuItem1_4_1.Checked = false;
			MenuItem1_4_2.Checked = false;
			MenuItem1_4_3.Checked = false;
			MenuItem1_5_1.Checked = false;
			MenuItem1_5_2.Checked = false;
			MenuItem1_5_3.Checked = false;
			MenuItem1_6.Checked = false;
			MenuItem1_7_1.Checked = false;
			MenuItem1_7_2.Checked = false;
			MenuItem1_7_3.Checked = false;
			MenuItem1_10.Checked = false;
			MenuItem1_11.Checked = false;
			MenuItem1_12.Checked = false;
			MenuItem1_13.Checked = false;
			MenuItem1_14.Checked = false;
			MenuItem1_15.Checked = false;
			MenuItem1_16.Checked = false;
		}
	
		private bool ValidateData()
		{
			this.mLogs.WriteLogSectionHeader("Validation Begins...");
			int intIndex = -1;
			Control ctrlError = new Control();
			string strError = "";
			bool blnOK = true;
		
			bool blnConservatorySeparated = ConservatoryType.Text == "Not Separated";
		
			if (TransactionType.Text == "")
			{
				blnOK = false;
				intIndex = 0;
				ctrlError = TransactionType;
				strError = "Invalid Transaction Type";
			}
			else if (DwellingType1.Text == "")
			{
				blnOK = false;
				intIndex = 1;
				ctrlError = DwellingType1;
				strError = "Invalid Built Form";
			}
			else if (DwellingType2.Text == "")
			{
				blnOK = false;
				intIndex = 1;
				ctrlError = DwellingType2;
				strError = "Invalid Detachment/Position";
			}
			else if (NoOfRooms.Text == "")
			{
				blnOK = false;
				intIndex = 1;
				ctrlError = NoOfRooms;
				strError = "Invalid No of Habitable Rooms";
			}
			else if (NoOfHeatedRooms.Text == "")
			{
				blnOK = false;
				intIndex = 1;
				ctrlError = NoOfHeatedRooms;
				strError = "Invalid No of Heated Habitable Rooms";
			}
			else if (RPD.Text == "")
			{
				blnOK = false;
				intIndex = 1;
				ctrlError = RPD;
				strError = "Invalid Related Party Disclosure";
			}
			else if ((AgeBandMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = AgeBandMain;
				strError = "Invalid Age Band";
			}
			else if ((NoOfStoreys.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = NoOfStoreys;
				strError = "Invalid No of Floors";
			}
			else if ((WallConstructionMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallConstructionMain;
				strError = "Invalid Wall Construction";
			}
			else if ((WallInsulationMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallInsulationMain;
				strError = "Invalid Wall Insulation";
			}
			else if ((WallInsulationEvidenceMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallInsulationEvidenceMain;
				strError = "Invalid Wall Evidence";
			}
			else if ((WallLocationAlt.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallLocationAlt;
				strError = "Invalid Alternative Wall Location";
			}
			else if ((WallConstructionAlt.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallConstructionAlt;
				strError = "Invalid Alternative Wall Construction";
			}
			else if ((WallInsulationAlt.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallInsulationAlt;
				strError = "Invalid Alternative Wall Insulation";
			}
			else if ((WallInsulationEvidenceAlt.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallInsulationEvidenceAlt;
				strError = "Invalid Alternative Wall Evidence";
			}
			else if (((WallLocationAlt.Text != "Not Applicable") && (double.Parse(WallAreaAlt.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = WallAreaAlt;
				strError = "Invalid Alternative Wall Area";
			}
			else if ((RoofConstructionMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoofConstructionMain;
				strError = "Invalid Roof Construction";
			}
			else if ((RoofInsulationTypeMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoofInsulationTypeMain;
				strError = "Invalid Roof Insulation Type";
			}
			else if ((RoofInsulationThicknessMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoofInsulationThicknessMain;
				strError = "Invalid Roof Insulation Thickness";
			}
			else if ((RoofInsulationEvidenceMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoofInsulationEvidenceMain;
				strError = "Invalid Roof Insulation Evidence";
			}
			else if ((AgeBandRoof.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = AgeBandRoof;
				strError = "Invalid Age Band (Rooms in Roof)";
			}
			else if ((AgeBandRoof.Text != "Not Applicable") && (RoomsInRoofInsulationTypeMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoomsInRoofInsulationTypeMain;
				strError = "Invalid Insulation Type (Rooms in Roof)";
			}
			else if ((AgeBandRoof.Text != "Not Applicable") && (RoomsInRoofInsulationThicknessMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoomsInRoofInsulationThicknessMain;
				strError = "Invalid Ceiling Insulation Thickness (Rooms in Roof)";
			}
			else if ((AgeBandRoof.Text != "Not Applicable") && (RoomsInRoofInsulationEvidenceMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoomsInRoofInsulationEvidenceMain;
				strError = "Invalid Ceiling Insulation Evidence (Rooms in Roof)";
			}
			else if ((AgeBandRoof.Text != "Not Applicable") && (RoomsInRoofInsulationEvidenceMain.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = RoomsInRoofInsulationEvidenceMain;
				strError = "Invalid Insulation Evidence (Rooms in Roof)";
			}
			else if ((BasementFloorInsulation.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = BasementFloorInsulation;
				strError = "Invalid Insulation Type (Basement)";
			}
			else if ((BasementFloorInsulationEvidence.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = BasementFloorInsulationEvidence;
				strError = "Invalid Insulation Evidence (Basement)";
			}
			else if ((GroundFloorConstruction.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = GroundFloorConstruction;
				strError = "Invalid Construction (Ground Floor)";
			}
			else if ((GroundFloorInsulation.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = GroundFloorInsulation;
				strError = "Invalid Insulation Type (Ground Floor)";
			}
			else if ((GroundFloorInsulationEvidence.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = GroundFloorInsulationEvidence;
				strError = "Invalid Insulation Evidence (Ground Floor)";
			}
			else if ((FirstFloorInsulation.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = FirstFloorInsulation;
				strError = "Invalid Floor Insulation (First Floor)";
			}
			else if ((FirstFloorInsulationEvidence.Text == ""))
			{
				blnOK = false;
				intIndex = 2;
				ctrlError = FirstFloorInsulationEvidence;
				strError = "Invalid Floor Insulation Evidence (First Floor)";
			}
			else if ((AgeBandExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = AgeBandExtension;
				strError = "Invalid Age Band";
			}
			else if ((NoOfStoreysExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = NoOfStoreysExtension;
				strError = "Invalid No of Floors";
			}
			else if ((WallConstructionExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = WallConstructionExtension;
				strError = "Invalid Wall Construction";
			}
			else if ((WallInsulationExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = WallInsulationExtension;
				strError = "Invalid Wall Insulation";
			}
			else if ((WallInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = WallInsulationEvidenceExtension;
				strError = "Invalid Wall Insulation Evidence";
			}
			else if ((RoofConstructionExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoofConstructionExtension;
				strError = "Invalid Roof Construction";
			}
			else if ((RoofInsulationTypeExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoofInsulationTypeExtension;
				strError = "Invalid Roof Insulation Type";
			}
			else if ((RoofInsulationThicknessExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoofInsulationThicknessExtension;
				strError = "Invalid Roof Insulation Thickness";
			}
			else if ((RoofInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoofInsulationEvidenceExtension;
				strError = "Invalid Roof Insulation Evidence";
			}
			else if ((AgeBandRoofExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = AgeBandRoofExtension;
				strError = "Invalid Age Band (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationTypeExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoomsInRoofInsulationTypeExtension;
				strError = "Invalid Insulation Type (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationThicknessExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoomsInRoofInsulationThicknessExtension;
				strError = "Invalid Insulation Thickness (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = RoomsInRoofInsulationEvidenceExtension;
				strError = "Invalid Insulation Evidence (Rooms in Roof)";
			}
			else if ((GroundFloorConstructionExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = GroundFloorConstructionExtension;
				strError = "Invalid Floor Construction (Rooms in Roof)";
			}
			else if ((GroundFloorInsulationExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = GroundFloorInsulationExtension;
				strError = "Invalid Floor Insulation (Rooms in Roof)";
			}
			else if ((GroundFloorInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 3;
				ctrlError = GroundFloorInsulationEvidenceExtension;
				strError = "Invalid Floor Insulation Evidence (Rooms in Roof)";
			}
			else if ((AgeBandExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = AgeBandExtension2;
				strError = "Invalid Age Band";
			}
			else if ((NoOfStoreysExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = NoOfStoreysExtension2;
				strError = "Invalid No of Floors";
			}
			else if ((WallConstructionExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = WallConstructionExtension2;
				strError = "Invalid Wall Construction";
			}
			else if ((WallInsulationExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = WallInsulationExtension2;
				strError = "Invalid Wall Insulation";
			}
			else if ((WallInsulationEvidenceExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = WallInsulationEvidenceExtension2;
				strError = "Invalid Wall Insulation Evidence";
			}
			else if ((RoofConstructionExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoofConstructionExtension2;
				strError = "Invalid Roof Construction";
			}
			else if ((RoofInsulationTypeExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoofInsulationTypeExtension2;
				strError = "Invalid Roof Insulation Type";
			}
			else if ((RoofInsulationThicknessExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoofInsulationThicknessExtension2;
				strError = "Invalid Roof Insulation Thickness";
			}
			else if ((RoofInsulationEvidenceExtension2.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoofInsulationEvidenceExtension2;
				strError = "Invalid Roof Insulation Evidence";
			}
			else if ((AgeBandRoofExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = AgeBandRoofExtension;
				strError = "Invalid Age Band (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationTypeExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoomsInRoofInsulationTypeExtension;
				strError = "Invalid Insulation Type (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationThicknessExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoomsInRoofInsulationThicknessExtension;
				strError = "Invalid Insulation Thickness (Rooms in Roof)";
			}
			else if ((RoomsInRoofInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = RoomsInRoofInsulationEvidenceExtension;
				strError = "Invalid Insulation Evidence (Rooms in Roof)";
			}
			else if ((GroundFloorConstructionExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = GroundFloorConstructionExtension;
				strError = "Invalid Floor Construction (Rooms in Roof)";
			}
			else if ((GroundFloorInsulationExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = GroundFloorInsulationExtension;
				strError = "Invalid Floor Insulation (Rooms in Roof)";
			}
			else if ((GroundFloorInsulationEvidenceExtension.Text == ""))
			{
				blnOK = false;
				intIndex = 4;
				ctrlError = GroundFloorInsulationEvidenceExtension;
				strError = "Invalid Floor Insulation Evidence (Rooms in Roof)";
			}
			else if ((WindowAreaMain.Text == ""))
			{
				blnOK = false;
				intIndex = 5;
				ctrlError = WindowAreaMain;
				strError = "Invalid Window Area Type";
			}
			else if ((DoubleGlazingTypeMain.Text == ""))
			{
				blnOK = false;
				intIndex = 5;
				ctrlError = DoubleGlazingTypeMain;
				strError = "Invalid Multiple Glazing Type";
			}
			else if (((DoubleGlazingInstalledMain.Text == "") && (DoubleGlazingPercentageMain.Text != "0")))
			{
				blnOK = false;
				intIndex = 5;
				ctrlError = DoubleGlazingInstalledMain;
				strError = "Invalid Multiple Glazing Installed";
			}
			else if ((DimensionType.Text == ""))
			{
				blnOK = false;
				intIndex = 6;
				ctrlError = DimensionType;
				strError = "Invalid Dimension Type";
			}
			else if (((AgeBandExtension.Text != "Not Applicable") && (double.Parse(GroundFloorAreaExtension.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 7;
				ctrlError = GroundFloorAreaExtension;
				strError = "Invalid Ground Floor Area";
			}
			else if (((AgeBandExtension2.Text != "Not Applicable") && (double.Parse(GroundFloorAreaExtension2.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 8;
				ctrlError = GroundFloorAreaExtension2;
				strError = "Invalid Ground Floor Area";
			}
			else if ((PrimaryHeatingType1.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingType1;
				strError = "Invalid Heating Source";
			}
			else if ((PrimaryHeatingType2RDSAP.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingType2RDSAP;
				strError = "Invalid Main Heating Fuel";
			}
			else if (((PrimaryHeatingType1.Text == "Community scheme - CHP") && (CHPfuel.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = CHPfuel;
				strError = "Invalid CHP Fuel";
			}
			else if ((BoilerSelect.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = BoilerSelect;
				strError = "Invalid Boiler Source";
			}
			else if (((SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) == true) && (BoilerManufacturer.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = BoilerManufacturer;
				strError = "Invalid Brand Name";
			}
			else if (((SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) == true) && (BoilerModel.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = BoilerModel;
				strError = "Invalid Model Name";
			}
			else if (((SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) == true) && (BoilerVersion.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = BoilerVersion;
				strError = "Invalid Model Qualifier";
			}
			else if (((SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) == false) && (PrimaryHeatingType3.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingType3;
				strError = "Invalid Main Heating Type";
			}
			else if (((SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) == false) && (PrimaryHeatingType4.Text == "")))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingType4;
				strError = "Invalid Main Heating Description";
			}
			else if ((PrimaryHeatingControlType.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingControlType;
				strError = "Invalid Main Heating Control Type";
			}
			else if ((FlueType.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = FlueType;
				strError = "Invalid Flue Type";
			}
			else if ((PrimaryHeatingEmitterType.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = PrimaryHeatingEmitterType;
				strError = "Invalid Main Heating Emitter";
			}
			else if ((MeterType.Text == ""))
			{
				blnOK = false;
				intIndex = 9;
				ctrlError = MeterType;
				strError = "Invalid Electricity Meter Type";
			}
			else if (((SAP2005.IsCommunity(PrimaryHeatingType1.Text) == true) && (MainsDistributionType.Text == "")))
			{
				blnOK = false;
				intIndex = 10;
				ctrlError = MainsDistributionType;
				strError = "Invalid Heat Distribution System";
			}
			else if (((PrimaryHeatingType1.Text == "Community scheme - CHP") && (double.Parse(CHPFraction.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 10;
				ctrlError = CHPFraction;
				strError = "Invalid Fraction of Heat";
			}
			else if (((PrimaryHeatingType1.Text == "Community scheme - CHP") && (double.Parse(CHPElectricalEfficiency.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 10;
				ctrlError = CHPElectricalEfficiency;
				strError = "Invalid Electrical Efficiency";
			}
			else if (((PrimaryHeatingType1.Text == "Community scheme - CHP") && (double.Parse(CHPHeatEfficiency.Text) <= 0)))
			{
				blnOK = false;
				intIndex = 10;
				ctrlError = CHPHeatEfficiency;
				strError = "Invalid Heat Efficiency";
			}
			else if ((SecondaryHeatingType1.Text == ""))
			{
				blnOK = false;
				intIndex = 11;
				ctrlError = SecondaryHeatingType1;
				strError = "Invalid Secondary Heating Fuel";
			}
			else if (((SecondaryHeatingType1.Text != "None") && (SecondaryHeatingType2.Text == "")))
			{
				blnOK = false;
				intIndex = 11;
				ctrlError = SecondaryHeatingType2;
				strError = "Invalid Secondary Heating Type";
			}
			else if ((WaterHeatingTypeRDSAP.Text == ""))
			{
				blnOK = false;
				intIndex = 12;
				ctrlError = WaterHeatingTypeRDSAP;
				strError = "Invalid Water Heating Type";
			}
			else if ((LELpercentage.Text == ""))
			{
				blnOK = false;
				intIndex = 13;
				ctrlError = LELpercentage;
				strError = "Invalid % of Fixed Low Energy Lighting Outlets";
			}
			else if ((ConservatoryType.Text == ""))
			{
				blnOK = false;
				intIndex = 14;
				strError = "Invalid Conservatory Type";
				ctrlError = ConservatoryType;
			}
			else if (((blnConservatorySeparated == true) && (SAP2005General.IsValidNumber(ConservatoryArea.Text, false) == false)))
			{
				blnOK = false;
				intIndex = 14;
				strError = "Invalid Conservatory Floor Area";
				ctrlError = ConservatoryArea;
			}
			else if (((blnConservatorySeparated == true) && (SAP2005General.IsValidNumber(ConservatoryPerimeter.Text, false) == false)))
			{
				blnOK = false;
				intIndex = 14;
				strError = "Invalid Conservatory Floor Perimeter";
				ctrlError = ConservatoryPerimeter;
			}
			else if (((blnConservatorySeparated == true) && (ConservatoryHeight.Text == "")))
			{
				blnOK = false;
				intIndex = 14;
				strError = "Invalid Conservatory Floor Height";
				ctrlError = ConservatoryHeight;
			}
			else if (((SAP2005.IsFlat(DwellingType1.Text) == true) && (BlockCorridorType.Text == "")))
			{
				blnOK = false;
				intIndex = 15;
				ctrlError = BlockCorridorType;
				strError = "Invalid Corridor Type";
			}
			else if (((SAP2005.IsFlat(DwellingType1.Text) == true) && (BlockFloorType.Text == "")))
			{
				blnOK = false;
				intIndex = 15;
				ctrlError = BlockFloorType;
				strError = "Invalid Floor Type";
			}
		
			this.mLogs.WriteToLog("Validation OK = " + blnOK);
			if ((blnOK == false))
			{
				this.mLogs.WriteToLog("Validation Result: " + strError);
				this.InputTabControl.SelectedIndex = intIndex;
				InputTabControl_SelectedIndexChanged(new object(), new System.EventArgs());
				ctrlError.Focus();
				SAP2005General.InfoMessage(strError);
			}
			
			this.mLogs.WriteLogSectionFooter("Validation Ended");
		
			return blnOK;
		}
	}
}
