/*
 * Fills the form's fixed drop-down lists once and wires TextChanged handlers so that changing a
 * parent field refills the lists that depend on it. FillLists fills the fixed lists first, then
 * hands the main building and each of the four extensions to JoinPart, which attaches the same
 * wall, floor, roof and rooms-in-roof rules to each. Every dependent refill goes through Refill,
 * which either offers new items and passes the previous text back, or makes the list not
 * applicable. The handlers also fire when code sets the text, so LoadData sets each parent field
 * before its dependents. Calling FillLists a second time would attach a second copy of every
 * handler.
 */
using System;
using System.Windows.Forms;

namespace Lifespan
{
	public partial class FormRdSAP2009_Modify
	{
		// The choices of the lists that no code fills (the designer's items), in the words the
		// validation, the calculation (001) and its output codes compare against.
		private static readonly string[] aWallConstruction = { "Stone (Granite or Whin)", "Stone (Sandstone)", "Solid Brick", "Cob", "Cavity", "Timber Frame", "System Build" };
		/// <summary>
		/// Shared by the wall, floor and roof evidence lists of every building part.
		/// </summary>
		private static readonly string[] aEvidence = { "Observed", "Documentary" };
		/// <summary>
		/// "Ground Floor" is the only entry that opens the floor construction, insulation and
		/// evidence lists in JoinPart. The first-floor list reuses the same entries.
		/// </summary>
		private static readonly string[] aFloorType = { "Ground Floor", "Above Partially Heated Space", "Above Unheated Space", "Fully Exposed", "Another Dwelling Below", "Same Dwelling Below" };
		private static readonly string[] aRoofConstruction = { "Pitched (Slates or Tiles)", "Pitched (Thatched)", "Flat", "Another Dwelling Above", "Same Dwelling Above" };
		/// <summary>
		/// Offered only for pitched roofs; a flat roof gets its own shorter thickness list in
		/// JoinPart.
		/// </summary>
		private static readonly string[] aRoofThickness = { "None", "12mm", "25mm", "50mm", "75mm", "100mm", "150mm", "200mm", "250mm", "300mm", "Unknown" };
		private static readonly string[] aHeatingSource = { "None", "Individual heating system", "Community scheme - boilers", "Community scheme - CHP", "Community scheme - heat pump", "Community scheme - waste heat", "Community scheme - geothermal" };
		/// <summary>
		/// The choices for where the alternative wall sits.
		/// </summary>
		private static readonly string[] aLocation = { "Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)" };

		/// <summary>Fills the fixed lists and joins each building part's lists to the field they depend on.</summary>
		private void FillLists()
		{
			SAP2005General.FillListPA(ref TerrainType, "Dense Urban", "Low Rise Urban/Suburban", "Rural");
			SAP2005General.FillListPA(ref VentilationType, "Natural", "Mechanical extract (centralised)", "Mechanical extract (decentralised)", "Balanced mechanical (heat recovery)", "Balanced mechanical (no heat recovery)", "Positive input (from loft space)", "Positive input (from outside)");
			SAP2005General.FillListPA(ref DwellingType1, "House", "Bungalow", "Flat", "Maisonette");
			SAP2005General.FillListPA(ref NoOfStoreys, "1", "2", "3", "4", "5", "6", "7", "8");
			// FillWallInsulation checks a wall's text against this same array, so a new
			// construction added to aWallConstruction is both offered here and recognised there.
			SAP2005General.FillListPA(ref WallConstructionMain, aWallConstruction);
			SAP2005General.FillListPA2(ref WallLocationAlt, aLocation);
			SAP2005General.FillListPA(ref GroundFloorType, aFloorType);
			SAP2005General.FillListPA2(ref FirstFloorType, aFloorType);
			SAP2005General.FillListPA(ref RoofConstructionMain, aRoofConstruction);
			SAP2005General.FillListPA(ref WindowAreaMain, "Much Less than Typical", "Less than Typical", "Typical", "More than Typical", "Much Greater than Typical");
			SAP2005General.FillListPA(ref NoOfOpenChimneys, "0", "1", "2", "3", "4", "5");
			// Builds "0" to "20", 21 entries, shared by the block storeys list and the block floor
			// level list.
			string[] aLevels = new string[21];
			for (int i = 0; i <= 20; i++) aLevels[i] = i.ToString();
			SAP2005General.FillListPA(ref BlockNoOfStoreys, aLevels);
			SAP2005General.FillListPA(ref BlockFloorLevel, aLevels);
			// Both main heating systems offer the same heat sources.
			SAP2005General.FillListPA(ref PrimaryHeatingType1, aHeatingSource);
			SAP2005General.FillListPA(ref PrimaryHeatingType1_2, aHeatingSource);
			SAP2005General.FillListPA(ref SecondaryHeatingType1, "None", "Gas", "LPG", "Oil", "Electricity", "Wood logs");
			SAP2005General.FillListPA(ref SecondaryHeatingType2, "Portable electric htrs", "Panel, conv or radiant emitters");
			SAP2005General.FillListPA(ref WaterHeatingFuel, "Gas", "LPG", "Oil", "Electricity", "House coal", "Wood logs");
			SAP2005General.FillListPA(ref ConservatoryType, "No Conservatory", "Separated, Fixed Heaters", "Not Separated");
			SAP2005General.FillListPA(ref ConservatoryHeight, "0.5 storey", "1 storey", "1.5 storey", "2 storey", "2.5 storey", "3 storey", "3.5 storey", "4 storey");
			SAP2005General.FillListPA(ref PVAngle, "Horizontal", "30 degrees", "45 degrees", "60 degrees", "Vertical");
			SAP2005General.FillListPA(ref PVOrientation, "North", "North-East", "East", "South-East", "South", "South-West", "West", "North-West");
			SAP2005General.FillListPA(ref PVShading, "Heavy", "Significant", "Modest", "None or very little");

			// JoinPart takes sixteen combo boxes in a fixed order: wall, floor, roof and roof age
			// band, then their dependents. Because every argument is a ComboBox, a swapped
			// argument still compiles and wires the wrong lists.
			JoinPart(WallConstructionMain, GroundFloorType, RoofConstructionMain, AgeBandRoof, WallInsulationMain, WallInsulationEvidenceMain, GroundFloorConstruction, GroundFloorInsulation, GroundFloorInsulationEvidence, RoofInsulationTypeMain, RoofInsulationThicknessMain, RoofInsulationEvidenceMain, RoomsInRoofInsulationTypeMain, RoomsInRoofInsulationThicknessMain, RoomsInRoofWallInsulationThicknessMain, RoomsInRoofInsulationEvidenceMain);
			// The alternative wall applies only where it is located (not "Not Applicable"); otherwise its area is 0.
			WallLocationAlt.TextChanged += delegate
			{
				// Empty text counts as no alternative wall, the same as Not Applicable.
				bool fAlt = WallLocationAlt.Text != "" && WallLocationAlt.Text != SAP2005General.NotApplicable;
				Refill(WallConstructionAlt, fAlt, aWallConstruction);
				// The area is zeroed only when the alternative wall does not apply; otherwise any
				// area already entered is left as it is.
				if (!fAlt) WallAreaAlt.Text = "0";
			};
			// The alternative wall has no floor or roof, so only its insulation lists are joined
			// here rather than through JoinPart.
			WallConstructionAlt.TextChanged += delegate { FillWallInsulation(WallConstructionAlt, WallInsulationAlt, WallInsulationEvidenceAlt); };
			JoinPart(WallConstructionExtension, GroundFloorTypeExtension, RoofConstructionExtension, AgeBandRoofExtension, WallInsulationExtension, WallInsulationEvidenceExtension, GroundFloorConstructionExtension, GroundFloorInsulationExtension, GroundFloorInsulationEvidenceExtension, RoofInsulationTypeExtension, RoofInsulationThicknessExtension, RoofInsulationEvidenceExtension, RoomsInRoofInsulationTypeExtension, RoomsInRoofInsulationThicknessExtension, RoomsInRoofWallInsulationThicknessExtension, RoomsInRoofInsulationEvidenceExtension);
			JoinPart(WallConstructionExtension2, GroundFloorTypeExtension2, RoofConstructionExtension2, AgeBandRoofExtension2, WallInsulationExtension2, WallInsulationEvidenceExtension2, GroundFloorConstructionExtension2, GroundFloorInsulationExtension2, GroundFloorInsulationEvidenceExtension2, RoofInsulationTypeExtension2, RoofInsulationThicknessExtension2, RoofInsulationEvidenceExtension2, RoomsInRoofInsulationTypeExtension2, RoomsInRoofInsulationThicknessExtension2, RoomsInRoofWallInsulationThicknessExtension2, RoomsInRoofInsulationEvidenceExtension2);
			JoinPart(WallConstructionExtension3, GroundFloorTypeExtension3, RoofConstructionExtension3, AgeBandRoofExtension3, WallInsulationExtension3, WallInsulationEvidenceExtension3, GroundFloorConstructionExtension3, GroundFloorInsulationExtension3, GroundFloorInsulationEvidenceExtension3, RoofInsulationTypeExtension3, RoofInsulationThicknessExtension3, RoofInsulationEvidenceExtension3, RoomsInRoofInsulationTypeExtension3, RoomsInRoofInsulationThicknessExtension3, RoomsInRoofWallInsulationThicknessExtension3, RoomsInRoofInsulationEvidenceExtension3);
			JoinPart(WallConstructionExtension4, GroundFloorTypeExtension4, RoofConstructionExtension4, AgeBandRoofExtension4, WallInsulationExtension4, WallInsulationEvidenceExtension4, GroundFloorConstructionExtension4, GroundFloorInsulationExtension4, GroundFloorInsulationEvidenceExtension4, RoofInsulationTypeExtension4, RoofInsulationThicknessExtension4, RoofInsulationEvidenceExtension4, RoomsInRoofInsulationTypeExtension4, RoomsInRoofInsulationThicknessExtension4, RoomsInRoofWallInsulationThicknessExtension4, RoomsInRoofInsulationEvidenceExtension4);

			// The hot water cylinder is described for every water heating type ("None" where there is none).
			WaterHeatingType.TextChanged += delegate
			{
				// fApplies is always true, so these lists are refilled on every change of water
				// heating type whatever its value, and a chosen value is passed back each time.
				Refill(CylinderSize, true, "No Access", "None", "Normal (90-130 litres)", "Medium (131-170 litres)", "Large (Greater than 170 litres)");
				Refill(CylinderInsulationType, true, "No Access", "None", "Foam", "Jacket");
				Refill(CylinderInsulationThickness, true, "12mm", "25mm", "38mm", "50mm", "80mm", "120mm", "160mm");
			};

			// A conservatory that is not separated is measured; otherwise its area and perimeter are 0.
			ConservatoryType.TextChanged += delegate
			{
				// Only the exact text "Not Separated" counts; "No Conservatory" and "Separated,
				// Fixed Heaters" both zero and disable area and perimeter.
				bool fMeasured = ConservatoryType.Text == "Not Separated";
				// The values are zeroed before the boxes are disabled, so a disabled box never
				// keeps an old measurement.
				if (!fMeasured) { ConservatoryArea.Text = "0"; ConservatoryPerimeter.Text = "0"; }
				SAP2005General.EnableTB(ref ConservatoryArea, fMeasured, ref lblConservatoryArea);
				SAP2005General.EnableTB(ref ConservatoryPerimeter, fMeasured, ref lblConservatoryPerimeter);
			};

			// An extension's age band opens or closes its other fields (AgeBand_Changed).
			AgeBandExtension.TextChanged += delegate { AgeBand_Changed(AgeBandExtension, ref lblNoOfStoreysExtension, ref NoOfStoreysExtension, ref lblWallConstructionExtension, ref WallConstructionExtension, ref lblGroundFloorTypeExtension, ref GroundFloorTypeExtension, ref lblRoofConstructionExtension, ref RoofConstructionExtension, ref lblAgeBandRoofExtension, ref AgeBandRoofExtension, ref lblRoofFloorAreaExtension, ref RoofFloorAreaExtension); };
			// Each extension passes its own labels and fields by ref, so the same AgeBand_Changed
			// logic serves all four extensions.
			AgeBandExtension2.TextChanged += delegate { AgeBand_Changed(AgeBandExtension2, ref lblNoOfStoreysExtension2, ref NoOfStoreysExtension2, ref lblWallConstructionExtension2, ref WallConstructionExtension2, ref lblGroundFloorTypeExtension2, ref GroundFloorTypeExtension2, ref lblRoofConstructionExtension2, ref RoofConstructionExtension2, ref lblAgeBandRoofExtension2, ref AgeBandRoofExtension2, ref lblRoofFloorAreaExtension2, ref RoofFloorAreaExtension2); };
			AgeBandExtension3.TextChanged += delegate { AgeBand_Changed(AgeBandExtension3, ref lblNoOfStoreysExtension3, ref NoOfStoreysExtension3, ref lblWallConstructionExtension3, ref WallConstructionExtension3, ref lblGroundFloorTypeExtension3, ref GroundFloorTypeExtension3, ref lblRoofConstructionExtension3, ref RoofConstructionExtension3, ref lblAgeBandRoofExtension3, ref AgeBandRoofExtension3, ref lblRoofFloorAreaExtension3, ref RoofFloorAreaExtension3); };
			AgeBandExtension4.TextChanged += delegate { AgeBand_Changed(AgeBandExtension4, ref lblNoOfStoreysExtension4, ref NoOfStoreysExtension4, ref lblWallConstructionExtension4, ref WallConstructionExtension4, ref lblGroundFloorTypeExtension4, ref GroundFloorTypeExtension4, ref lblRoofConstructionExtension4, ref RoofConstructionExtension4, ref lblAgeBandRoofExtension4, ref AgeBandRoofExtension4, ref lblRoofFloorAreaExtension4, ref RoofFloorAreaExtension4); };
		}

		/// <summary>
		/// One building part: its wall construction, floor type, roof construction and rooms-in-roof
		/// age band refill the lists that depend on them whenever their text changes (entered, or
		/// set from a stored survey before the dependent values are set).
		/// </summary>
		private void JoinPart(ComboBox cbWall, ComboBox cbFloor, ComboBox cbRoof, ComboBox cbAgeBandRoof, ComboBox cbWallInsulation, ComboBox cbWallEvidence, ComboBox cbFloorConstruction, ComboBox cbFloorInsulation, ComboBox cbFloorEvidence, ComboBox cbRoofType, ComboBox cbRoofThickness, ComboBox cbRoofEvidence, ComboBox cbRirType, ComboBox cbRirThickness, ComboBox cbRirWallThickness, ComboBox cbRirEvidence)
		{
			cbWall.TextChanged += delegate { FillWallInsulation(cbWall, cbWallInsulation, cbWallEvidence); };
			cbFloor.TextChanged += delegate
			{
				// Any other floor type, such as "Above Unheated Space", makes construction,
				// insulation and evidence not applicable.
				bool fGround = cbFloor.Text == "Ground Floor";
				Refill(cbFloorConstruction, fGround, "Solid", "Suspended Timber", "Suspended Not Timber", "Unknown");
				Refill(cbFloorInsulation, fGround, "As Built", "Retro Fitted", "Unknown");
				Refill(cbFloorEvidence, fGround, aEvidence);
			};
			cbRoof.TextChanged += delegate
			{
				bool fFlat = cbRoof.Text == "Flat";
				// Both pitched choices start with "Pitched". "Another Dwelling Above" and "Same
				// Dwelling Above" give fRoof false, so type, thickness and evidence become not
				// applicable.
				bool fRoof = fFlat || cbRoof.Text.StartsWith("Pitched");
				// A flat roof has its own type list. For example, switching from "Pitched (Slates
				// or Tiles)" with 300mm to "Flat" passes "300mm" back to a thickness list that
				// offers only None, 50mm, 100mm, 150mm and Unknown.
				if (fFlat) Refill(cbRoofType, true, "None", "Flat Roof Insulation", "Unknown");
				else Refill(cbRoofType, fRoof, "None", "Between Joists", "Between Rafters", "No Access", "Unknown");
				if (fFlat) Refill(cbRoofThickness, true, "None", "50mm", "100mm", "150mm", "Unknown");
				else Refill(cbRoofThickness, fRoof, aRoofThickness);
				Refill(cbRoofEvidence, fRoof, aEvidence);
			};
			cbAgeBandRoof.TextChanged += delegate
			{
				// An empty or Not Applicable roof age band means there are no rooms in the roof;
				// otherwise all four lists are offered, each still starting with a Not Applicable
				// choice.
				bool fRooms = cbAgeBandRoof.Text != "" && cbAgeBandRoof.Text != SAP2005General.NotApplicable;
				Refill(cbRirType, fRooms, SAP2005General.NotApplicable, "None", "Flat Ceiling Only", "All Elements", "Unknown");
				Refill(cbRirThickness, fRooms, SAP2005General.NotApplicable, "None", "12mm", "25mm", "50mm", "75mm", "100mm", "150mm", "200mm", "250mm", "300mm", "Unknown");
				Refill(cbRirWallThickness, fRooms, SAP2005General.NotApplicable, "50mm", "100mm", "150mm", "Unknown");
				Refill(cbRirEvidence, fRooms, SAP2005General.NotApplicable, "Observed", "Documentary");
			};
		}

		private void FillWallInsulation(ComboBox cbWall, ComboBox cbWallInsulation, ComboBox cbWallEvidence)
		{
			// Array.IndexOf returns -1 for any text not among the seven constructions, such as
			// empty or Not Applicable, which turns both dependent lists not applicable.
			bool fWall = Array.IndexOf(aWallConstruction, cbWall.Text) >= 0;
			// Only a cavity wall can be filled, so "Filled Cavity" is added in front of the usual
			// choices.
			if (cbWall.Text == "Cavity") Refill(cbWallInsulation, true, "Filled Cavity", "External", "Internal", "As Built", "Unknown");
			else Refill(cbWallInsulation, fWall, "External", "Internal", "As Built", "Unknown");
			Refill(cbWallEvidence, fWall, aEvidence);
		}

		/// <summary>Offers these choices, keeping the chosen one when it is still offered; or "Not Applicable" only.</summary>
		private static void Refill(ComboBox cb, bool fApplies, params string[] aItems)
		{
			// Returns before touching the items, so aItems is ignored when the part does not
			// apply.
			if (!fApplies) { SAP2005General.MakeListNA(ref cb); return; }
			// The text is read before refilling because replacing the items can change what the
			// box shows.
			string strText = cb.Text;
			SAP2005General.FillListPA(ref cb, aItems);
			SAP2005General.SetCBText(ref cb, strText);
		}
	}
}
