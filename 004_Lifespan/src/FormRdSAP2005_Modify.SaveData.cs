/*
 * Collects the RdSAP 2005 modify form into one reduced survey record, sends it to the SAP2005 web
 * service for improvement measures, and stores the record and the returned measures in SQL Server
 * tables keyed by PropertyCode. SaveData reads the form controls and the boiler-selection fields
 * the form already holds, calls the service, then updates or appends the survey row and creates or
 * updates the improvements row. It returns true only when the service returned measures, the
 * survey write reported success and the improvements step threw nothing. The selection fields (the
 * strSelected, fSelected and intSelectedGroup values) are copied as they stand at call time.
 * RefreshSecondaryHeating reloads the secondary heating list, using intSelectedGroup to decide
 * whether the 'None' entry is offered.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using dotnetCHARTING.WinForms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.RdSAP2005WS;

namespace Lifespan
{
	/// <summary>
	/// Summary description for FormRdSAP2005_Modify.
	/// </summary>
	public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
	{
		/// <summary>
		/// Returns false when the web service call throws or returns null, when the survey update
		/// or append reports failure, or when saving the improvements throws. Parse errors in the
		/// numeric boxes happen before any try block, so they reach the caller as exceptions. The
		/// record must be complete, including Addenda and PropertyCode, before the service call,
		/// because the same object is sent to the service and then written to the survey table.
		/// CloneType is copied from CurrentCloneType except that 1 is stored as 5; for example 3
		/// stays 3, while 1 becomes 5.
		/// </summary>
		public bool SaveData()
		{
            // The header here and the footer near the end bracket one save in the log; the early
            // return after a failed service call leaves the section without its footer.
            mLogs.WriteLogSectionHeader("Save Data Begin...");

			string strTableName;
			string strFields;
			string strValues;
			// Single record filled field by field below; it is passed to the service, written to
			// the survey table and, once the improvements are saved, kept as
			// SAP2005DataReducedEdit.
			SAP2005.SAP2005DataReduced objSAP2005DataReduced = new SAP2005.SAP2005DataReduced ();
			// One interface instance serves both the RPD lookup and the survey update or append.
			SAP2005SqlInterface objSqlInterface = new SAP2005SqlInterface ();
			// Stays true up to the database step; only the write result and the failure branches
			// below change it.
			bool fSuccess = true;

            // Fill objSAP2005DataReduced with current value in Edit Mode
            objSAP2005DataReduced.TERValue = 0;
            // The rating, emission and cost results start at zero and the bands empty; nothing
            // later in this method assigns them, so the record leaves this method with these
            // values.
            objSAP2005DataReduced.TERRating = 0;
            objSAP2005DataReduced.DERValue = 0;
            objSAP2005DataReduced.DERrating = 0;
            objSAP2005DataReduced.EIValue = 0;
            objSAP2005DataReduced.EIRating = 0;
            objSAP2005DataReduced.EIBand = "";
            objSAP2005DataReduced.SAPValue = 0;
            objSAP2005DataReduced.SAPrating = 0;
            objSAP2005DataReduced.SAPBand = "";
            objSAP2005DataReduced.CO2Emissions = 0;
            objSAP2005DataReduced.PrimaryEnergy = 0;
            objSAP2005DataReduced.PrimaryEnergyM2 = 0;
            objSAP2005DataReduced.EnergyCost = 0;
            // Version and system strings come from SAP2005General, not from the form.
            objSAP2005DataReduced.SAPversion = SAP2005General.GetSapVersion ();
            objSAP2005DataReduced.SAPSystem = SAP2005General.GetSapSystem ();
            objSAP2005DataReduced.ConsultantName = "";
            objSAP2005DataReduced.SurveyorName = "";
            objSAP2005DataReduced.Telephone = "";
            // Competency is a fixed text, while consultant, surveyor and telephone are saved
            // empty.
            objSAP2005DataReduced.Competency = "Qualified DEA";

            // From here each value mirrors one control: Text for combo and text boxes, Checked for
            // check boxes, with numeric fields parsed from their text.
            objSAP2005DataReduced.SurveyDate = SurveyDate.Value;
			objSAP2005DataReduced.Region = PropertyRegion.Text;
			objSAP2005DataReduced.DwellingType1 = DwellingType1.Text;
			objSAP2005DataReduced.DwellingType2 = DwellingType2.Text;
			objSAP2005DataReduced.BasementPresent = BasementPresent.Checked;
			objSAP2005DataReduced.VentilationType = VentilationType.Text;
			// Convert.ToInt16 and int.Parse throw FormatException on empty or non-numeric text and
			// OverflowException outside the target range (Int16 holds -32768 to 32767), so one
			// blank count box stops the save here, before the service call or any database write.
			objSAP2005DataReduced.NoOfRooms = Convert.ToInt16(NoOfRooms.Text);
			objSAP2005DataReduced.NoOfHeatedRooms = int.Parse(NoOfHeatedRooms.Text);
			objSAP2005DataReduced.AgeBandMain = AgeBandMain.Text;
			objSAP2005DataReduced.NoOfStoreys = Convert.ToInt16(NoOfStoreys.Text);
			objSAP2005DataReduced.WallConstructionMain = WallConstructionMain.Text;
			objSAP2005DataReduced.WallInsulationMain = WallInsulationMain.Text;
			objSAP2005DataReduced.WallLocationAlt = WallLocationAlt.Text;
			objSAP2005DataReduced.WallConstructionAlt = WallConstructionAlt.Text;
			objSAP2005DataReduced.WallInsulationAlt = WallInsulationAlt.Text;
			// double.Parse uses the current culture: empty text throws FormatException, and under
			// a culture whose decimal separator is a comma a box holding 12.5 parses as 125,
			// because the point is read as a group separator.
			objSAP2005DataReduced.WallAreaAlt = double.Parse(WallAreaAlt.Text);
			objSAP2005DataReduced.RoofAccessMain = RoofAccessMain.Checked;
			objSAP2005DataReduced.RoofInsulationTypeMain = RoofInsulationTypeMain.Text;
			objSAP2005DataReduced.RoofInsulationThicknessMain = RoofInsulationThicknessMain.Text;
			objSAP2005DataReduced.AgeBandRoof = AgeBandRoof.Text;
			objSAP2005DataReduced.AgeBandExtension = AgeBandExtension.Text;
			objSAP2005DataReduced.NoOfStoreysExtension = Convert.ToInt16(NoOfStoreysExtension.Text);
			objSAP2005DataReduced.WallConstructionExtension = WallConstructionExtension.Text;
			objSAP2005DataReduced.WallInsulationExtension = WallInsulationExtension.Text;
			objSAP2005DataReduced.RoofConstructionExtension = RoofConstructionExtension.Text;
			objSAP2005DataReduced.RoofInsulationTypeExtension = RoofInsulationTypeExtension.Text; 
			objSAP2005DataReduced.RoofInsulationThicknessExtension = RoofInsulationThicknessExtension.Text;
			objSAP2005DataReduced.AgeBandRoofExtension = AgeBandRoofExtension.Text;
			objSAP2005DataReduced.AgeBandExtension2 = AgeBandExtension2.Text;
			objSAP2005DataReduced.NoOfStoreysExtension2 = Convert.ToInt16(NoOfStoreysExtension2.Text);
			objSAP2005DataReduced.WallConstructionExtension2 = WallConstructionExtension2.Text;
			objSAP2005DataReduced.WallInsulationExtension2 = WallInsulationExtension2.Text;
			objSAP2005DataReduced.RoofConstructionExtension2 = RoofConstructionExtension2.Text;
			objSAP2005DataReduced.RoofInsulationTypeExtension2 = RoofInsulationTypeExtension2.Text; 
			objSAP2005DataReduced.RoofInsulationThicknessExtension2 = RoofInsulationThicknessExtension2.Text;
			objSAP2005DataReduced.AgeBandRoofExtension2 = AgeBandRoofExtension2.Text;
			// WindowAreaMain stays text, unlike the twelve numbered window areas below, which are
			// parsed as doubles.
			objSAP2005DataReduced.WindowAreaMain = WindowAreaMain.Text;
			objSAP2005DataReduced.DoubleGlazingPercentageMain = Convert.ToInt16(DoubleGlazingPercentageMain.Text);
			objSAP2005DataReduced.DoubleGlazingInstalledMain = DoubleGlazingInstalledMain.Text;
			// Slots 1 to 12 are copied as four parallel groups (location, type, area, rooflight),
			// so adding a slot means extending every group.
			objSAP2005DataReduced.WindowLocation1 = WindowLocation1.Text;
			objSAP2005DataReduced.WindowLocation2 = WindowLocation2.Text;
			objSAP2005DataReduced.WindowLocation3 = WindowLocation3.Text;
			objSAP2005DataReduced.WindowLocation4 = WindowLocation4.Text;
			objSAP2005DataReduced.WindowLocation5 = WindowLocation5.Text;
			objSAP2005DataReduced.WindowLocation6 = WindowLocation6.Text;
			objSAP2005DataReduced.WindowLocation7 = WindowLocation7.Text;
			objSAP2005DataReduced.WindowLocation8 = WindowLocation8.Text;
			objSAP2005DataReduced.WindowLocation9 = WindowLocation9.Text;
			objSAP2005DataReduced.WindowLocation10 = WindowLocation10.Text;
			objSAP2005DataReduced.WindowLocation11 = WindowLocation11.Text;
			objSAP2005DataReduced.WindowLocation12 = WindowLocation12.Text;
			objSAP2005DataReduced.WindowType1 = WindowType1.Text;
			objSAP2005DataReduced.WindowType2 = WindowType2.Text;
			objSAP2005DataReduced.WindowType3 = WindowType3.Text;
			objSAP2005DataReduced.WindowType4 = WindowType4.Text;
			objSAP2005DataReduced.WindowType5 = WindowType5.Text;
			objSAP2005DataReduced.WindowType6 = WindowType6.Text;
			objSAP2005DataReduced.WindowType7 = WindowType7.Text;
			objSAP2005DataReduced.WindowType8 = WindowType8.Text;
			objSAP2005DataReduced.WindowType9 = WindowType9.Text;
			objSAP2005DataReduced.WindowType10 = WindowType10.Text;
			objSAP2005DataReduced.WindowType11 = WindowType11.Text;
			objSAP2005DataReduced.WindowType12 = WindowType12.Text;
			objSAP2005DataReduced.WindowArea1 = double.Parse(WindowArea1.Text);
			objSAP2005DataReduced.WindowArea2 = double.Parse(WindowArea2.Text);
			objSAP2005DataReduced.WindowArea3 = double.Parse(WindowArea3.Text);
			objSAP2005DataReduced.WindowArea4 = double.Parse(WindowArea4.Text);
			objSAP2005DataReduced.WindowArea5 = double.Parse(WindowArea5.Text);
			objSAP2005DataReduced.WindowArea6 = double.Parse(WindowArea6.Text);
			objSAP2005DataReduced.WindowArea7 = double.Parse(WindowArea7.Text);
			objSAP2005DataReduced.WindowArea8 = double.Parse(WindowArea8.Text);
			objSAP2005DataReduced.WindowArea9 = double.Parse(WindowArea9.Text);
			objSAP2005DataReduced.WindowArea10 = double.Parse(WindowArea10.Text);
			objSAP2005DataReduced.WindowArea11 = double.Parse(WindowArea11.Text);
			objSAP2005DataReduced.WindowArea12 = double.Parse(WindowArea12.Text);
			objSAP2005DataReduced.Rooflight1 = Rooflight1.Checked;
			objSAP2005DataReduced.Rooflight2 = Rooflight2.Checked;
			objSAP2005DataReduced.Rooflight3 = Rooflight3.Checked;
			objSAP2005DataReduced.Rooflight4 = Rooflight4.Checked;
			objSAP2005DataReduced.Rooflight5 = Rooflight5.Checked;
			objSAP2005DataReduced.Rooflight6 = Rooflight6.Checked;
			objSAP2005DataReduced.Rooflight7 = Rooflight7.Checked;
			objSAP2005DataReduced.Rooflight8 = Rooflight8.Checked;
			objSAP2005DataReduced.Rooflight9 = Rooflight9.Checked;
			objSAP2005DataReduced.Rooflight10 = Rooflight10.Checked;
			objSAP2005DataReduced.Rooflight11 = Rooflight11.Checked;
			objSAP2005DataReduced.Rooflight12 = Rooflight12.Checked;
			// Floor geometry is read as area, height and perimeter per storey from basement to
			// seventh, plus one roof floor area; the same pattern repeats for the first and second
			// extension, which start at ground floor with no basement.
			objSAP2005DataReduced.DimensionType = DimensionType.Text;
			objSAP2005DataReduced.BasementFloorArea = double.Parse(BasementFloorArea.Text);
			objSAP2005DataReduced.BasementFloorHeight = double.Parse(BasementFloorHeight.Text);
			objSAP2005DataReduced.BasementFloorPerimeter = double.Parse(BasementFloorPerimeter.Text);
			objSAP2005DataReduced.GroundFloorArea = double.Parse(GroundFloorArea.Text);
			objSAP2005DataReduced.GroundFloorHeight = double.Parse(GroundFloorHeight.Text);
			objSAP2005DataReduced.GroundFloorPerimeter = double.Parse(GroundFloorPerimeter.Text);
			objSAP2005DataReduced.FirstFloorArea = double.Parse(FirstFloorArea.Text);
			objSAP2005DataReduced.FirstFloorHeight = double.Parse(FirstFloorHeight.Text);
			objSAP2005DataReduced.FirstFloorPerimeter = double.Parse(FirstFloorPerimeter.Text);
			objSAP2005DataReduced.SecondFloorArea = double.Parse(SecondFloorArea.Text);
			objSAP2005DataReduced.SecondFloorHeight = double.Parse(SecondFloorHeight.Text);
			objSAP2005DataReduced.SecondFloorPerimeter = double.Parse(SecondFloorPerimeter.Text);
			objSAP2005DataReduced.ThirdFloorArea = double.Parse(ThirdFloorArea.Text);
			objSAP2005DataReduced.ThirdFloorHeight = double.Parse(ThirdFloorHeight.Text);
			objSAP2005DataReduced.ThirdFloorPerimeter = double.Parse(ThirdFloorPerimeter.Text);
			objSAP2005DataReduced.FourthFloorArea = double.Parse(FourthFloorArea.Text);
			objSAP2005DataReduced.FourthFloorHeight = double.Parse(FourthFloorHeight.Text);
			objSAP2005DataReduced.FourthFloorPerimeter = double.Parse(FourthFloorPerimeter.Text);
			objSAP2005DataReduced.FifthFloorArea = double.Parse(FifthFloorArea.Text);
			objSAP2005DataReduced.FifthFloorHeight = double.Parse(FifthFloorHeight.Text);
			objSAP2005DataReduced.FifthFloorPerimeter = double.Parse(FifthFloorPerimeter.Text);
			objSAP2005DataReduced.SixthFloorArea = double.Parse(SixthFloorArea.Text);
			objSAP2005DataReduced.SixthFloorHeight = double.Parse(SixthFloorHeight.Text);
			objSAP2005DataReduced.SixthFloorPerimeter = double.Parse(SixthFloorPerimeter.Text);
			objSAP2005DataReduced.SeventhFloorArea = double.Parse(SeventhFloorArea.Text);
			objSAP2005DataReduced.SeventhFloorHeight = double.Parse(SeventhFloorHeight.Text);
			objSAP2005DataReduced.SeventhFloorPerimeter = double.Parse(SeventhFloorPerimeter.Text);
			objSAP2005DataReduced.RoofFloorArea = double.Parse(RoofFloorArea.Text);
			objSAP2005DataReduced.GroundFloorAreaExtension = double.Parse(GroundFloorAreaExtension.Text);
			objSAP2005DataReduced.GroundFloorHeightExtension = double.Parse(GroundFloorHeightExtension.Text);
			objSAP2005DataReduced.GroundFloorPerimeterExtension = double.Parse(GroundFloorPerimeterExtension.Text);
			objSAP2005DataReduced.FirstFloorAreaExtension = double.Parse(FirstFloorAreaExtension.Text);
			objSAP2005DataReduced.FirstFloorHeightExtension = double.Parse(FirstFloorHeightExtension.Text);
			objSAP2005DataReduced.FirstFloorPerimeterExtension = double.Parse(FirstFloorPerimeterExtension.Text);
			objSAP2005DataReduced.SecondFloorAreaExtension = double.Parse(SecondFloorAreaExtension.Text);
			objSAP2005DataReduced.SecondFloorHeightExtension = double.Parse(SecondFloorHeightExtension.Text);
			objSAP2005DataReduced.SecondFloorPerimeterExtension = double.Parse(SecondFloorPerimeterExtension.Text);
			objSAP2005DataReduced.ThirdFloorAreaExtension = double.Parse(ThirdFloorAreaExtension.Text);
			objSAP2005DataReduced.ThirdFloorHeightExtension = double.Parse(ThirdFloorHeightExtension.Text);
			objSAP2005DataReduced.ThirdFloorPerimeterExtension = double.Parse(ThirdFloorPerimeterExtension.Text);
			objSAP2005DataReduced.FourthFloorAreaExtension = double.Parse(FourthFloorAreaExtension.Text);
			objSAP2005DataReduced.FourthFloorHeightExtension = double.Parse(FourthFloorHeightExtension.Text);
			objSAP2005DataReduced.FourthFloorPerimeterExtension = double.Parse(FourthFloorPerimeterExtension.Text);
			objSAP2005DataReduced.FifthFloorAreaExtension = double.Parse(FifthFloorAreaExtension.Text);
			objSAP2005DataReduced.FifthFloorHeightExtension = double.Parse(FifthFloorHeightExtension.Text);
			objSAP2005DataReduced.FifthFloorPerimeterExtension = double.Parse(FifthFloorPerimeterExtension.Text);
			objSAP2005DataReduced.SixthFloorAreaExtension = double.Parse(SixthFloorAreaExtension.Text);
			objSAP2005DataReduced.SixthFloorHeightExtension = double.Parse(SixthFloorHeightExtension.Text);
			objSAP2005DataReduced.SixthFloorPerimeterExtension = double.Parse(SixthFloorPerimeterExtension.Text);
			objSAP2005DataReduced.SeventhFloorAreaExtension = double.Parse(SeventhFloorAreaExtension.Text);
			objSAP2005DataReduced.SeventhFloorHeightExtension = double.Parse(SeventhFloorHeightExtension.Text);
			objSAP2005DataReduced.SeventhFloorPerimeterExtension = double.Parse(SeventhFloorPerimeterExtension.Text);
			objSAP2005DataReduced.RoofFloorAreaExtension = double.Parse(RoofFloorAreaExtension.Text);
			objSAP2005DataReduced.GroundFloorAreaExtension2 = double.Parse(GroundFloorAreaExtension2.Text);
			objSAP2005DataReduced.GroundFloorHeightExtension2 = double.Parse(GroundFloorHeightExtension2.Text);
			objSAP2005DataReduced.GroundFloorPerimeterExtension2 = double.Parse(GroundFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.FirstFloorAreaExtension2 = double.Parse(FirstFloorAreaExtension2.Text);
			objSAP2005DataReduced.FirstFloorHeightExtension2 = double.Parse(FirstFloorHeightExtension2.Text);
			objSAP2005DataReduced.FirstFloorPerimeterExtension2 = double.Parse(FirstFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.SecondFloorAreaExtension2 = double.Parse(SecondFloorAreaExtension2.Text);
			objSAP2005DataReduced.SecondFloorHeightExtension2 = double.Parse(SecondFloorHeightExtension2.Text);
			objSAP2005DataReduced.SecondFloorPerimeterExtension2 = double.Parse(SecondFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.ThirdFloorAreaExtension2 = double.Parse(ThirdFloorAreaExtension2.Text);
			objSAP2005DataReduced.ThirdFloorHeightExtension2 = double.Parse(ThirdFloorHeightExtension2.Text);
			objSAP2005DataReduced.ThirdFloorPerimeterExtension2 = double.Parse(ThirdFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.FourthFloorAreaExtension2 = double.Parse(FourthFloorAreaExtension2.Text);
			objSAP2005DataReduced.FourthFloorHeightExtension2 = double.Parse(FourthFloorHeightExtension2.Text);
			objSAP2005DataReduced.FourthFloorPerimeterExtension2 = double.Parse(FourthFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.FifthFloorAreaExtension2 = double.Parse(FifthFloorAreaExtension2.Text);
			objSAP2005DataReduced.FifthFloorHeightExtension2 = double.Parse(FifthFloorHeightExtension2.Text);
			objSAP2005DataReduced.FifthFloorPerimeterExtension2 = double.Parse(FifthFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.SixthFloorAreaExtension2 = double.Parse(SixthFloorAreaExtension2.Text);
			objSAP2005DataReduced.SixthFloorHeightExtension2 = double.Parse(SixthFloorHeightExtension2.Text);
			objSAP2005DataReduced.SixthFloorPerimeterExtension2 = double.Parse(SixthFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.SeventhFloorAreaExtension2 = double.Parse(SeventhFloorAreaExtension2.Text);
			objSAP2005DataReduced.SeventhFloorHeightExtension2 = double.Parse(SeventhFloorHeightExtension2.Text);
			objSAP2005DataReduced.SeventhFloorPerimeterExtension2 = double.Parse(SeventhFloorPerimeterExtension2.Text);
			objSAP2005DataReduced.RoofFloorAreaExtension2 = double.Parse(RoofFloorAreaExtension2.Text);
			objSAP2005DataReduced.PrimaryHeatingType1 = PrimaryHeatingType1.Text;
			// PrimaryHeatingType2 is read from a form member directly rather than from a control's
			// Text.
			objSAP2005DataReduced.PrimaryHeatingType2 = PrimaryHeatingType2;
			objSAP2005DataReduced.PrimaryHeatingType2RDSAP = PrimaryHeatingType2RDSAP.Text;
			objSAP2005DataReduced.CHPFuel = CHPfuel.Text;
			objSAP2005DataReduced.BoilerSelect = BoilerSelect.Text;
			objSAP2005DataReduced.BoilerManufacturer = BoilerManufacturer.Text;
			objSAP2005DataReduced.BoilerModel = BoilerModel.Text;
			objSAP2005DataReduced.BoilerVersion = BoilerVersion.Text;
			objSAP2005DataReduced.BoilerEfficiency = double.Parse(BoilerEfficiency.Text);
			objSAP2005DataReduced.PrimaryHeatingType3 = PrimaryHeatingType3.Text;
			objSAP2005DataReduced.PrimaryHeatingType4 = PrimaryHeatingType4.Text;
			objSAP2005DataReduced.PrimaryHeatingControlType = PrimaryHeatingControlType.Text;
			objSAP2005DataReduced.NoOfOpenChimneys = Convert.ToInt16(NoOfOpenChimneys.Text);
			objSAP2005DataReduced.FlueType = FlueType.Text;
			objSAP2005DataReduced.FanAssistedPresent = FanAssistedPresent.Checked;
			objSAP2005DataReduced.PrimaryHeatingEmitterType = PrimaryHeatingEmitterType.Text;
			objSAP2005DataReduced.MeterType = MeterType.Text;
			objSAP2005DataReduced.MainsGasAvailable = MainsGasAvailable.Checked;
			objSAP2005DataReduced.MainsDistributionType = MainsDistributionType.Text;
			objSAP2005DataReduced.CHPfraction = double.Parse(CHPFraction.Text);
			objSAP2005DataReduced.CHPElectricalEfficiency = double.Parse(CHPElectricalEfficiency.Text);
			objSAP2005DataReduced.CHPHeatEfficiency = double.Parse(CHPHeatEfficiency.Text);
			objSAP2005DataReduced.SecondaryHeatingType1 = SecondaryHeatingType1.Text;
			objSAP2005DataReduced.SecondaryHeatingType2 = SecondaryHeatingType2.Text;
			objSAP2005DataReduced.WaterHeatingType = WaterHeatingType.Text;
			objSAP2005DataReduced.CylinderSize = CylinderSize.Text;
			objSAP2005DataReduced.CylinderInsulationType = CylinderInsulationType.Text;
			objSAP2005DataReduced.CylinderInsulationThickness = CylinderInsulationThickness.Text;
			objSAP2005DataReduced.CylinderStatPresent = CylinderStatPresent.Checked;
			objSAP2005DataReduced.SolarHeatingPresent = SolarHeatingPresent.Checked;
			objSAP2005DataReduced.LELPercentage = Convert.ToInt16(LELpercentage.Text);
			objSAP2005DataReduced.PVPresent = PVpresent.Checked;
			objSAP2005DataReduced.PVPercentage = Convert.ToInt16(PVpercentage.Text);
			objSAP2005DataReduced.ConservatoryArea = double.Parse(ConservatoryArea.Text);
			// ConservatoryHeight is kept as text while the area and perimeter either side are
			// parsed.
			objSAP2005DataReduced.ConservatoryHeight = ConservatoryHeight.Text;
			objSAP2005DataReduced.ConservatoryPerimeter = double.Parse(ConservatoryPerimeter.Text);
			objSAP2005DataReduced.ConservatoryDoubleGlazed = ConservatoryDoubleGlazed.Checked;
            objSAP2005DataReduced.BlockCorridorType = BlockCorridorType.Text;
			objSAP2005DataReduced.BlockWallLength = double.Parse(BlockWallLength.Text);
			objSAP2005DataReduced.BlockFloorLevel = Convert.ToInt16(BlockFloorLevel.Text);
			objSAP2005DataReduced.BlockNoOfStoreys = Convert.ToInt16(BlockNoOfStoreys.Text);
			objSAP2005DataReduced.BlockFloorType = BlockFloorType.Text;
			objSAP2005DataReduced.Comments = Comments.Text;

			//Boiler Database...
			objSAP2005DataReduced.BoilerDatabaseVersion = strSelectedBoilerDatabaseVersion;
			// The selected boiler database date goes through ConvertAdapter to become a nullable
			// DateTime.
			objSAP2005DataReduced.BoilerDatabaseDate = Common.ConvertAdapter.ToNullableDateTime(objSelectedBoilerDatabaseDate);
			// Convert.ToInt32 throws OverflowException if the stored boiler code lies outside the
			// Int32 range.
			objSAP2005DataReduced.BoilerCode = Convert.ToInt32(lngSelectedBoilerCode);
			objSAP2005DataReduced.AutoFanAssisted = fSelectedAutoFanAssisted;
			// The warm-air flag is stored as a count of 1 or 0.
			if (fSelectedWarmAir)
				objSAP2005DataReduced.NoOfWarmAir = 1;
			else
				objSAP2005DataReduced.NoOfWarmAir = 0;
			objSAP2005DataReduced.PrimaryHeatingGroup = intSelectedGroup;
			objSAP2005DataReduced.CondensingBoiler = fSelectedCondensing;
			// These three codes are held as strings on the form and parsed here; the secondary and
			// water codes that follow are parsed from text boxes instead, with the same
			// FormatException on empty text.
			objSAP2005DataReduced.HeatingCodePrimary = int.Parse(HeatingCodePrimary);
			objSAP2005DataReduced.FuelCodePrimary = int.Parse(FuelCodePrimary);
			objSAP2005DataReduced.HeatingCodeControls = int.Parse(HeatingCodeControls);
			objSAP2005DataReduced.HeatingCodeSecondary = int.Parse(HeatingCodeSecondary.Text);
			objSAP2005DataReduced.FuelCodeSecondary = int.Parse(FuelCodeSecondary.Text);
			objSAP2005DataReduced.HeatingCodeWater = int.Parse(HeatingCodeWater.Text);
			objSAP2005DataReduced.FuelCodeWater = int.Parse(FuelCodeWater.Text);
			objSAP2005DataReduced.WaterHeatingFuel = WaterHeatingFuel.Text;
			// The underscore-prefixed fields copy the remaining details of the selected boiler
			// from the form's selection fields, unchanged.
			objSAP2005DataReduced._StoreType = strSelectedStoreType;
			objSAP2005DataReduced._StoreVolume = dblSelectedStoreVolume;
			objSAP2005DataReduced._StoreInsulationType = strSelectedStoreInsulationType;
			objSAP2005DataReduced._StoreInsulationThickness = intSelectedStoreInsulationThickness;
			objSAP2005DataReduced._LastYearOfManufacture = strSelectedLastYearOfManufacture;
			objSAP2005DataReduced._MainType = strSelectedMainType;
			objSAP2005DataReduced._AutoCombi = fSelectedAutoCombi;
			objSAP2005DataReduced._StorageCombi = fSelectedStorageCombi;
			objSAP2005DataReduced._Combi = fSelectedCombi;
			objSAP2005DataReduced._FlueType = strSelectedFlueType;
			objSAP2005DataReduced._FanAssisted = fSelectedFanAssisted;

			//Clone Type...
			if (CurrentCloneType == 1)
				objSAP2005DataReduced.CloneType = 5;
			else
                objSAP2005DataReduced.CloneType = CurrentCloneType;
				
			//Primary key for SAP comparison...
			objSAP2005DataReduced.PropertyCode = PropertyCode;

			//RdSAP9_83
			objSAP2005DataReduced.TransactionType = TransactionType.Text;
			objSAP2005DataReduced.ConservatoryType = ConservatoryType.Text;
			objSAP2005DataReduced.TerrainType = TerrainType.Text;
			objSAP2005DataReduced.WTPresent = WTPresent.Checked;
			objSAP2005DataReduced.BasementFloorInsulation = BasementFloorInsulation.Text;
			objSAP2005DataReduced.GroundFloorConstruction = GroundFloorConstruction.Text;
			objSAP2005DataReduced.GroundFloorInsulation = GroundFloorInsulation.Text;
			objSAP2005DataReduced.FirstFloorInsulation = FirstFloorInsulation.Text;
			objSAP2005DataReduced.GroundFloorConstructionExtension = GroundFloorConstructionExtension.Text;
			objSAP2005DataReduced.GroundFloorInsulationExtension = GroundFloorInsulationExtension.Text;
			objSAP2005DataReduced.GroundFloorConstructionExtension2 = GroundFloorConstructionExtension2.Text;
			objSAP2005DataReduced.GroundFloorInsulationExtension2 = GroundFloorInsulationExtension2.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationTypeMain = RoomsInRoofInsulationTypeMain.Text; 
			objSAP2005DataReduced.RoomsInRoofInsulationThicknessMain = RoomsInRoofInsulationThicknessMain.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationTypeExtension = RoomsInRoofInsulationTypeExtension.Text; 
			objSAP2005DataReduced.RoomsInRoofInsulationThicknessExtension = RoomsInRoofInsulationThicknessExtension.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationTypeExtension2 = RoomsInRoofInsulationTypeExtension2.Text; 
			objSAP2005DataReduced.RoomsInRoofInsulationThicknessExtension2 = RoomsInRoofInsulationThicknessExtension2.Text;
			objSAP2005DataReduced.DoubleGlazingTypeMain = DoubleGlazingTypeMain.Text;
			objSAP2005DataReduced.DoubleGlazingMultipleMain = DoubleGlazingMultipleMain.Checked;
			objSAP2005DataReduced.RoofInsulationExtraMain = RoofInsulationExtraMain.Checked;
			objSAP2005DataReduced.RoofInsulationExtraExtension = RoofInsulationExtraExtension.Checked;
			objSAP2005DataReduced.RoofInsulationExtraExtension2 = RoofInsulationExtraExtension2.Checked;
			objSAP2005DataReduced.WelshEPC = WelshEPC.Checked;
			objSAP2005DataReduced.ScotlandCR = ScotlandCR.Checked;
			objSAP2005DataReduced.ScotlandER = ScotlandER.Checked;

            // Retrieve Code using RPD text...
            object objRPD = null;
            // RPD is saved as the numeric Code whose EnglishText equals the chosen text, quoted
            // through sqlText; when the lookup reports failure, RPD keeps whatever value the new
            // record object started with.
            if (objSqlInterface.sqlFindField("983 RdSAP2005-SAP - RPD", "Code", ref objRPD, "EnglishText = " + objSqlInterface.sqlText(RPD.Text), ""))
                objSAP2005DataReduced.RPD = Convert.ToInt32(objRPD);
			
            objSAP2005DataReduced.RoofConstructionMain = RoofConstructionMain.Text;
			objSAP2005DataReduced.RoofAccessExtension = RoofAccessExtension.Checked;
			objSAP2005DataReduced.RoofAccessExtension2 = RoofAccessExtension2.Checked;
			objSAP2005DataReduced.PrimaryHeatingType2RDSAP = PrimaryHeatingType2RDSAP.Text;
			objSAP2005DataReduced.WaterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;
			objSAP2005DataReduced.WallInsulationEvidenceMain = WallInsulationEvidenceMain.Text;
			objSAP2005DataReduced.WallInsulationEvidenceExtension = WallInsulationEvidenceExtension.Text;
			objSAP2005DataReduced.WallInsulationEvidenceExtension2 = WallInsulationEvidenceExtension2.Text;
			objSAP2005DataReduced.WallInsulationEvidenceAlt = WallInsulationEvidenceAlt.Text;
			objSAP2005DataReduced.BasementFloorInsulationEvidence = BasementFloorInsulationEvidence.Text;
			objSAP2005DataReduced.GroundFloorInsulationEvidence = GroundFloorInsulationEvidence.Text;
			objSAP2005DataReduced.FirstFloorInsulationEvidence = FirstFloorInsulationEvidence.Text;
			objSAP2005DataReduced.GroundFloorInsulationEvidenceExtension = GroundFloorInsulationEvidenceExtension.Text;
			objSAP2005DataReduced.GroundFloorInsulationEvidenceExtension2 = GroundFloorInsulationEvidenceExtension2.Text;
			objSAP2005DataReduced.RoofInsulationEvidenceMain = RoofInsulationEvidenceMain.Text;
			objSAP2005DataReduced.RoofInsulationEvidenceExtension = RoofInsulationEvidenceExtension.Text;
			objSAP2005DataReduced.RoofInsulationEvidenceExtension2 = RoofInsulationEvidenceExtension2.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationEvidenceMain = RoomsInRoofInsulationEvidenceMain.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension = RoomsInRoofInsulationEvidenceExtension.Text;
			objSAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension2 = RoomsInRoofInsulationEvidenceExtension2.Text;
			// The ED version and date are cleared on every save.
			objSAP2005DataReduced.EDVersion = "";
			objSAP2005DataReduced.EDDate = null;

            // Save Addenda
            long[] lngTemp = SaveAddenda();
            // SaveAddenda runs before the service call and its array is read at indices 0 to 9, so
            // it must hold at least ten entries or an IndexOutOfRangeException ends the save.
            objSAP2005DataReduced.Addenda1 = lngTemp[0];
            objSAP2005DataReduced.Addenda2 = lngTemp[1];
            objSAP2005DataReduced.Addenda3 = lngTemp[2];
            objSAP2005DataReduced.Addenda4 = lngTemp[3];
            objSAP2005DataReduced.Addenda5 = lngTemp[4];
            objSAP2005DataReduced.Addenda6 = lngTemp[5];
            objSAP2005DataReduced.Addenda7 = lngTemp[6];
            objSAP2005DataReduced.Addenda8 = lngTemp[7];
            objSAP2005DataReduced.Addenda9 = lngTemp[8];
            objSAP2005DataReduced.Addenda10 = lngTemp[9];

			//Boiler Database...
			objSAP2005DataReduced._BoilerECase = fSelectedBoilerECase;
			// Both flags come from the current boiler selection; _TimerPresent below is sent as
			// false on every save.
			objSAP2005DataReduced._BoilerEWater = fSelectedBoilerEWater;

			//Timer Control...
			objSAP2005DataReduced._TimerPresent = false;


            // WS Improvements
            SAP2005WS objSAP2005WS = new SAP2005WS();
            
            // Try / Catch on WS call
            try
            {
                // The service call has its own try block so a failure there ends the save before
                // anything is written to the database.
                mLogs.WriteToLog("Calling SAP2005WS.RdSAP2005_Improvement()...");
                // The same proxy object both makes the call and holds the returned measures, which
                // are saved below under this record's PropertyCode.
                objSAP2005WS.SAP2005ImprovementsWS = objSAP2005WS.RdSAP2005_Improvement(objSAP2005DataReduced);
                mLogs.WriteToLog("Calling SAP2005WS.RdSAP2005_Improvement() Completed.");
            }
            catch (Exception e)
            {
                // The full exception text goes to the log; the user sees the inner exception only
                // when ShowCalcErrors is set, and a null inner exception shows just the prefix.
                mLogs.WriteExceptionToLog(e.ToString());

                if (ShowCalcErrors)
                    MessageBox.Show("Calculation error " + e.InnerException);
                // Returns without hiding the hourglass or writing the log footer, unlike the paths
                // that reach the end of the method.
                return false;
            }
			
			// A null result from a call that did not throw also counts as failure, and then
			// neither table is written.
			if (objSAP2005WS.SAP2005ImprovementsWS != null)
			{
				mLogs.WriteToLog("SAP2005WS.SAP2005ImprovementsWS was successfully returned.");

				if (fSuccess)
				{
					// Outside Create mode the row is always updated; in Create mode the table is
					// queried for a row with this PropertyCode and updated if one exists. Create
					// with no row appends, Create after an earlier save updates, and Edit updates
					// without querying, because || skips the lookup.
					strTableName = "983 RdSAP2005-Surveys - Energy Survey - Data Reduced";

					// Update unless adding a record that does not exist yet
					if (editmode != Lifespan.Core.Utilities.EditMode.Create
                        || Utilities.CreateSqlServer().GetDataRow("select [EnergyCode] from [" + strTableName + "] where [PropertyCode] = " + PropertyCode) != null)
                    {
                        mLogs.WriteToLog("Updating data in DB...");
                        // FormatReducedEnergyFields builds the field list from the record; the
                        // update targets rows whose PropertyCode matches, quoted as text here
                        // while the existence query compares it unquoted.
                        strFields = SAP2005.FormatReducedEnergyFields(objSAP2005DataReduced);
						fSuccess = objSqlInterface.sqlUpdate(strTableName, strFields, "PropertyCode='" + objSAP2005DataReduced.PropertyCode + "'", "");
                    }
					// Append in Add mode
					else
                    {
                        mLogs.WriteToLog("Appending data to DB...");
                        // Append uses separately formatted name and value lists, which must stay
                        // in the same column order for the insert to line up.
                        strFields = SAP2005.FormatReducedEnergyFieldNames();
						strValues = SAP2005.FormatReducedEnergyFieldValues(objSAP2005DataReduced);
						// The write result sets fSuccess, but the improvements are still saved
						// below even when it is false.
						fSuccess = objSqlInterface.sqlAppend(strTableName, strFields, strValues);

                    }

					// Failures while saving improvements are caught here so they mark the save
					// failed without throwing to the caller; the survey row written above stays in
					// place.
					try
					{
                        // Improvements...
                        SAP2005ImprovementMeasures _SAP2005Improvement = new SAP2005ImprovementMeasures();
                        // This second instance only carries the improvements already in the
                        // database, which decide between create and update.
                        SAP2005WS _SAP2005WS = new SAP2005WS();
                        
                        // Get Improvement if any
                        mLogs.WriteToLog("Getting Improvements from DB...");
                        // A null result is treated below as no stored improvements for this
                        // property.
                        _SAP2005WS.SAP2005ImprovementsWS = _SAP2005Improvement.SelectSAP2005Improvements(PropertyCode);
                        mLogs.WriteToLog("Improvements loaded.  Property code = "+ objSAP2005DataReduced.PropertyCode);
						
						// Remember to update all keys
						objSAP2005WS.SAP2005ImprovementsWS.PropertyCode = objSAP2005DataReduced.PropertyCode;
						
						// Update
                        if (_SAP2005WS.SAP2005ImprovementsWS == null)
                        {
                            mLogs.WriteToLog("No Improvements.  Creating...");
                            // The measures saved are the service's new result, stamped with this
                            // PropertyCode just above; the loaded row is used only to choose
                            // create or update.
                            _SAP2005Improvement.CreateSAP2005Improvements(objSAP2005WS.SAP2005ImprovementsWS);
                        }
                        else
                        {
                            mLogs.WriteToLog("Improvements Found.  Updating...");
                            _SAP2005Improvement.UpdateSAP2005Improvements(objSAP2005WS.SAP2005ImprovementsWS);
                        }

						// Save last object.  Need that in print...
						SAP2005DataReducedEdit = objSAP2005DataReduced ;
					}
					catch(Exception e)
					{
                        // The full exception goes to the log; the optional message shows only
                        // e.Message.
                        mLogs.WriteExceptionToLog(e.ToString());

                        if (ShowCalcErrors)
                            MessageBox.Show("Error updating Improvements: " + e.Message);
                        // The method still goes on to hide the hourglass and returns false
                        // normally.
                        fSuccess = false;
					}
				}
			}
			else
            {
                // No database writes happen on this path.
                mLogs.WriteToLog("Improvements from service were NULL.");
				fSuccess = false;
            }
			
			// Hide hour glass...
			SAP2005General.ShowHourglass(false);
            // Reached on every path except the early return after a service exception.
            mLogs.WriteLogSectionFooter("Save Data Finished.");

			return fSuccess;
		}
		/// <summary>
		/// Reloads SecondaryHeatingType1 from the secondary heating lookup, ordered by Order1,
		/// leaving out the 'None' row when intSelectedGroup is 4. Because DISTINCT covers both
		/// HeatingType1 and Order1, a heating type stored with two different Order1 values appears
		/// twice. The filter uses whatever intSelectedGroup holds at call time.
		/// </summary>
		private void RefreshSecondaryHeating()
		{
			SAP2005SqlInterface objSqlInterface = new SAP2005SqlInterface();
			string strSQLStatement;
			
			// Refresh collection...
			strSQLStatement = "SELECT DISTINCT HeatingType1, Order1 ";
			strSQLStatement +="FROM [983 RdSAP2005-Sap - Secondary Heating] ";
			// Only this group test changes the query; every other group gets the full list, 'None'
			// included.
			if (intSelectedGroup == 4)
				strSQLStatement += "WHERE (HeatingType1 <> 'None') ";
			strSQLStatement += "ORDER BY Order1";
			// SecondaryHeatingType1 is passed by ref and filled from the query results.
			objSqlInterface.FillListDB(ref SecondaryHeatingType1, strSQLStatement);
		}
    }
}
