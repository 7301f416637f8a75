/*
 * Builds one new RdSAP2009Data record from one DataRow. It reads several hundred named columns and
 * passes each raw value through the ConvertAdapter helper that matches the target property's type.
 * The single static method holds no state of its own and touches nothing but the row it is given
 * and the record it creates. Reads run in a fixed sequence: survey details, fabric, extensions,
 * windows, floor dimensions, heating, renewables, stored results, and finally boiler and fuel
 * codes. Any read that throws ends the method with no record returned. Reading Comments is the one
 * step whose failure is tolerated, and three fields are set to fixed values instead of being read.
 */
#region using...
using System.Data;
using System.Data.SqlServerCe;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using Lifespan.Common;
using RdSAP2009;
using Aspose.Words;
using System.Web.Services;
using System.DirectoryServices;
using System.Security.Principal;
using System.Web;
using dotnetCHARTING;
#endregion

namespace Lifespan
{
	public partial class SAP2009
    {
        #region datatype - SAP2009Data
        /// <summary>
        /// Static, so it can be called without a SAP2009 instance. Columns are looked up by name,
        /// so their position in the table does not matter, but every name used below must exist.
        /// The DataRow string indexer reads the row's default version, and it throws for a row
        /// whose state is Deleted. The record lives only in a local variable until the final
        /// return, so an exception from any read leaves the caller with nothing half filled.
        /// </summary>
        public static RdSAP2009Data RdSAP2009Data_Return(DataRow objRow)
        {
            // A null row yields null rather than an empty record, so callers must check the result
            // before using it.
            if (objRow == null) return null;
            // Every property below is filled from a column of the same name. If a column is
            // missing from the row, the indexer throws ArgumentException and the whole read fails.
            // Comments (line 523) is the only exception.
            RdSAP2009Data data = new RdSAP2009Data();

            // Each value goes through ConvertAdapter, so the conversion of DBNull and badly typed
            // values is decided there, not here. Keep each target type in step with the property
            // type on RdSAP2009Data.
            data.SurveyorName = ConvertAdapter.ToString(objRow["SurveyorName"]);
            // Updated is taken from the row like any other flag. This method never sets it itself,
            // so the record carries whatever value the row holds.
            data.Updated = ConvertAdapter.ToBoolean(objRow["Updated"]);

            // The column is spelt "SAPsystem" but the property is SAPSystem. DataRow column lookup
            // ignores case unless the table is set to be case sensitive, so the difference in
            // casing works as long as that setting stays off.
            data.SAPSystem = ConvertAdapter.ToString(objRow["SAPsystem"]);
            // SAPversion and Competency are copied as plain strings with no check against any list
            // of allowed values, so an unexpected value passes straight into the record.
            data.SAPversion = ConvertAdapter.ToString(objRow["SAPversion"]);
            data.Competency = ConvertAdapter.ToString(objRow["Competency"]);
            // CloneType is read as Int32 and kept as a bare number; no mapping from the number to
            // a meaning happens in this method.
            data.CloneType = ConvertAdapter.ToInt32(objRow["CloneType"]);
            // SurveyDate is read as nullable, so a survey with no date stays null instead of being
            // given a default date.
            data.SurveyDate = ConvertAdapter.ToNullableDateTime(objRow["SurveyDate"]);
            // TransactionType is stored as text, not as a code, so any comparison against it
            // depends on the exact string held in the column.
            data.TransactionType = ConvertAdapter.ToString(objRow["TransactionType"]);
            // WelshEPC, ScotlandCR and ScotlandER come from three separate columns and are set
            // independently, so nothing here stops two or all three being true on the same record.
            data.WelshEPC = ConvertAdapter.ToBoolean(objRow["WelshEPC"]);
            data.ScotlandCR = ConvertAdapter.ToBoolean(objRow["ScotlandCR"]);
            data.ScotlandER = ConvertAdapter.ToBoolean(objRow["ScotlandER"]);
            // RPD is an Int32 taken as stored; it is not checked against any of the other survey
            // fields.
            data.RPD = ConvertAdapter.ToInt32(objRow["RPD"]);

            // Region and Region2 are two independent string columns; neither is copied from or
            // checked against the other.
            data.Region = ConvertAdapter.ToString(objRow["Region"]);
            data.Region2 = ConvertAdapter.ToString(objRow["Region2"]);
            // The three dwelling type columns are read one by one as strings. They are not
            // combined into a single value here, so each must be set correctly in the row on its
            // own.
            data.DwellingType1 = ConvertAdapter.ToString(objRow["DwellingType1"]);
            data.DwellingType2 = ConvertAdapter.ToString(objRow["DwellingType2"]);
            data.DwellingType3 = ConvertAdapter.ToString(objRow["DwellingType3"]);
            // VentilationType and TerrainType are both kept as strings, so their values stay in
            // whatever form the row holds.
            data.VentilationType = ConvertAdapter.ToString(objRow["VentilationType"]);
            data.TerrainType = ConvertAdapter.ToString(objRow["TerrainType"]);

            // NoOfRooms is read as Int16 but NoOfHeatedRooms as Int32. Each target type must match
            // its property, or the assignment will not compile.
            data.NoOfRooms = ConvertAdapter.ToInt16(objRow["NoOfRooms"]);
            // NoOfHeatedRooms is wider than NoOfRooms, so nothing in the types keeps the heated
            // count at or below the room count, and no such check is made here. As an Int16,
            // NoOfRooms cannot go above 32767.
            data.NoOfHeatedRooms = ConvertAdapter.ToInt32(objRow["NoOfHeatedRooms"]);            

            // The ten Addenda columns are read as 64-bit integers. They are copied as they stand,
            // with nothing combined or checked here.
            data.Addenda1 = ConvertAdapter.ToInt64(objRow["Addenda1"]);
            data.Addenda2 = ConvertAdapter.ToInt64(objRow["Addenda2"]);
            data.Addenda3 = ConvertAdapter.ToInt64(objRow["Addenda3"]);
            data.Addenda4 = ConvertAdapter.ToInt64(objRow["Addenda4"]);
            data.Addenda5 = ConvertAdapter.ToInt64(objRow["Addenda5"]);
            data.Addenda6 = ConvertAdapter.ToInt64(objRow["Addenda6"]);
            data.Addenda7 = ConvertAdapter.ToInt64(objRow["Addenda7"]);
            data.Addenda8 = ConvertAdapter.ToInt64(objRow["Addenda8"]);
            data.Addenda9 = ConvertAdapter.ToInt64(objRow["Addenda9"]);
            // The ten reads are written out one by one, not in a loop. An eleventh addendum would
            // need a new column, a new property on RdSAP2009Data and a new line after this one.
            data.Addenda10 = ConvertAdapter.ToInt64(objRow["Addenda10"]);

            // AgeBandMain is text while NoOfStoreys is an Int16, so a storey count is held as a
            // 16-bit number in the range -32768 to 32767, while an age band stays as text.
            data.AgeBandMain = ConvertAdapter.ToString(objRow["AgeBandMain"]);
            data.NoOfStoreys = ConvertAdapter.ToInt16(objRow["NoOfStoreys"]);
            data.WallConstructionMain = ConvertAdapter.ToString(objRow["WallConstructionMain"]);
            data.WallInsulationMain = ConvertAdapter.ToString(objRow["WallInsulationMain"]);
            data.WallInsulationEvidenceMain = ConvertAdapter.ToString(objRow["WallInsulationEvidenceMain"]);
            // The alternative wall group shares its field names with the main wall group, with the
            // suffix "Main" swapped for "Alt". It adds a location and an area that the main group
            // does not have. For example, main wall insulation comes from "WallInsulationMain" and
            // alternative wall insulation from "WallInsulationAlt".
            data.WallLocationAlt = ConvertAdapter.ToString(objRow["WallLocationAlt"]);
            data.WallConstructionAlt = ConvertAdapter.ToString(objRow["WallConstructionAlt"]);
            data.WallInsulationAlt = ConvertAdapter.ToString(objRow["WallInsulationAlt"]);
            data.WallInsulationEvidenceAlt = ConvertAdapter.ToString(objRow["WallInsulationEvidenceAlt"]);
            // The alternative wall area is the only numeric field in this wall group. The
            // construction, insulation and evidence fields are kept as strings.
            data.WallAreaAlt = ConvertAdapter.ToDouble(objRow["WallAreaAlt"]);

            // GroundFloorType is read separately from the ground floor construction, insulation
            // and evidence fields that follow; none of these is derived from another.
            data.GroundFloorType = ConvertAdapter.ToString(objRow["GroundFloorType"]);

            data.GroundFloorConstruction = ConvertAdapter.ToString(objRow["GroundFloorConstruction"]);
            data.GroundFloorInsulation = ConvertAdapter.ToString(objRow["GroundFloorInsulation"]);
            data.GroundFloorInsulationEvidence = ConvertAdapter.ToString(objRow["GroundFloorInsulationEvidence"]);
            // FirstFloorType is read only for the main dwelling; none of the extension blocks
            // below has a first floor type column.
            data.FirstFloorType = ConvertAdapter.ToString(objRow["FirstFloorType"]);

            // The main roof group reads construction, access, insulation type, thickness, extra
            // insulation and evidence in that order. Each extension block repeats that exact
            // sequence.
            data.RoofConstructionMain = ConvertAdapter.ToString(objRow["RoofConstructionMain"]);
            // Roof access and extra insulation are read as booleans; insulation thickness is kept
            // as a string.
            data.RoofAccessMain = ConvertAdapter.ToBoolean(objRow["RoofAccessMain"]);
            data.RoofInsulationTypeMain = ConvertAdapter.ToString(objRow["RoofInsulationTypeMain"]);
            data.RoofInsulationThicknessMain = ConvertAdapter.ToString(objRow["RoofInsulationThicknessMain"]);
            data.RoofInsulationExtraMain = ConvertAdapter.ToBoolean(objRow["RoofInsulationExtraMain"]);
            data.RoofInsulationEvidenceMain = ConvertAdapter.ToString(objRow["RoofInsulationEvidenceMain"]);
            // AgeBandRoof comes from its own column, separate from AgeBandMain, so the roof can
            // carry a different age band from the main one. Neither falls back to the other here.
            data.AgeBandRoof = ConvertAdapter.ToString(objRow["AgeBandRoof"]);
            // The four rooms-in-roof fields are all strings, including both thickness fields, so
            // any arithmetic on them must parse the text first.
            data.RoomsInRoofInsulationTypeMain = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationTypeMain"]);
            data.RoomsInRoofInsulationThicknessMain = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationThicknessMain"]);
            data.RoomsInRoofWallInsulationThicknessMain = ConvertAdapter.ToString(objRow["RoomsInRoofWallInsulationThicknessMain"]);            
            data.RoomsInRoofInsulationEvidenceMain = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationEvidenceMain"]);
            
            // The extension blocks 1 to 4 use the same field set, told apart only by suffix: none,
            // 2, 3 and 4. A field added to one block needs the same column and line in the others.
            data.AgeBandExtension = ConvertAdapter.ToString(objRow["AgeBandExtension"]);
            // Each extension block opens with its age band as text and an Int16 storey count,
            // matching the types used for AgeBandMain and NoOfStoreys.
            data.NoOfStoreysExtension = ConvertAdapter.ToInt16(objRow["NoOfStoreysExtension"]);
            
            // Extension wall fields have no location or area, unlike the main "Alt" wall group.
            // Column names follow the block suffix, so the wall insulation of extension 3 comes
            // from "WallInsulationExtension3".
            data.WallConstructionExtension = ConvertAdapter.ToString(objRow["WallConstructionExtension"]);
            data.WallInsulationExtension = ConvertAdapter.ToString(objRow["WallInsulationExtension"]);
            data.WallInsulationEvidenceExtension = ConvertAdapter.ToString(objRow["WallInsulationEvidenceExtension"]);
            
            // Ground floor construction, insulation and evidence follow the same suffix pattern.
            // An extension has no ground floor type column.
            data.GroundFloorConstructionExtension = ConvertAdapter.ToString(objRow["GroundFloorConstructionExtension"]);
            data.GroundFloorInsulationExtension = ConvertAdapter.ToString(objRow["GroundFloorInsulationExtension"]);
            data.GroundFloorInsulationEvidenceExtension = ConvertAdapter.ToString(objRow["GroundFloorInsulationEvidenceExtension"]);
            
            // Roof access and extra insulation are booleans in every extension block, as in the
            // main roof group; the remaining roof fields are strings.
            data.RoofConstructionExtension = ConvertAdapter.ToString(objRow["RoofConstructionExtension"]);
            data.RoofAccessExtension = ConvertAdapter.ToBoolean(objRow["RoofAccessExtension"]);
            data.RoofInsulationTypeExtension = ConvertAdapter.ToString(objRow["RoofInsulationTypeExtension"]);
            data.RoofInsulationThicknessExtension = ConvertAdapter.ToString(objRow["RoofInsulationThicknessExtension"]);
            data.RoofInsulationExtraExtension = ConvertAdapter.ToBoolean(objRow["RoofInsulationExtraExtension"]);
            data.RoofInsulationEvidenceExtension = ConvertAdapter.ToString(objRow["RoofInsulationEvidenceExtension"]);
            data.AgeBandRoofExtension = ConvertAdapter.ToString(objRow["AgeBandRoofExtension"]);
            data.RoomsInRoofInsulationTypeExtension = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationTypeExtension"]);
            data.RoomsInRoofInsulationThicknessExtension = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationThicknessExtension"]);
            data.RoomsInRoofWallInsulationThicknessExtension = ConvertAdapter.ToString(objRow["RoomsInRoofWallInsulationThicknessExtension"]);            
            data.RoomsInRoofInsulationEvidenceExtension = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationEvidenceExtension"]);    
        
            // Extension 2 starts here, with the same field order as extension 1 and the suffix "2"
            // added after "Extension".
            data.AgeBandExtension2 = ConvertAdapter.ToString(objRow["AgeBandExtension2"]);
            data.NoOfStoreysExtension2 = ConvertAdapter.ToInt16(objRow["NoOfStoreysExtension2"]);            
            
            data.WallConstructionExtension2 = ConvertAdapter.ToString(objRow["WallConstructionExtension2"]);
            data.WallInsulationExtension2 = ConvertAdapter.ToString(objRow["WallInsulationExtension2"]);
            data.WallInsulationEvidenceExtension2 = ConvertAdapter.ToString(objRow["WallInsulationEvidenceExtension2"]);
          
            data.GroundFloorConstructionExtension2 = ConvertAdapter.ToString(objRow["GroundFloorConstructionExtension2"]);
            data.GroundFloorInsulationExtension2 = ConvertAdapter.ToString(objRow["GroundFloorInsulationExtension2"]);
            data.GroundFloorInsulationEvidenceExtension2 = ConvertAdapter.ToString(objRow["GroundFloorInsulationEvidenceExtension2"]);
           
            data.RoofConstructionExtension2 = ConvertAdapter.ToString(objRow["RoofConstructionExtension2"]);
            data.RoofAccessExtension2 = ConvertAdapter.ToBoolean(objRow["RoofAccessExtension2"]);
            data.RoofInsulationTypeExtension2 = ConvertAdapter.ToString(objRow["RoofInsulationTypeExtension2"]);
            data.RoofInsulationThicknessExtension2 = ConvertAdapter.ToString(objRow["RoofInsulationThicknessExtension2"]);
            data.RoofInsulationExtraExtension2 = ConvertAdapter.ToBoolean(objRow["RoofInsulationExtraExtension2"]);
            data.RoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(objRow["RoofInsulationEvidenceExtension2"]);
            data.AgeBandRoofExtension2 = ConvertAdapter.ToString(objRow["AgeBandRoofExtension2"]);
            data.RoomsInRoofInsulationTypeExtension2 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationTypeExtension2"]);
            data.RoomsInRoofInsulationThicknessExtension2 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationThicknessExtension2"]);
            data.RoomsInRoofWallInsulationThicknessExtension2 = ConvertAdapter.ToString(objRow["RoomsInRoofWallInsulationThicknessExtension2"]);            
            data.RoomsInRoofInsulationEvidenceExtension2 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationEvidenceExtension2"]);    
        
            // Extension 3 follows with the same field order and the suffix "3".
            data.AgeBandExtension3 = ConvertAdapter.ToString(objRow["AgeBandExtension3"]);
            data.NoOfStoreysExtension3 = ConvertAdapter.ToInt16(objRow["NoOfStoreysExtension3"]);
            
            data.WallConstructionExtension3 = ConvertAdapter.ToString(objRow["WallConstructionExtension3"]);
            data.WallInsulationExtension3 = ConvertAdapter.ToString(objRow["WallInsulationExtension3"]);
            data.WallInsulationEvidenceExtension3 = ConvertAdapter.ToString(objRow["WallInsulationEvidenceExtension3"]);
            
            data.GroundFloorConstructionExtension3 = ConvertAdapter.ToString(objRow["GroundFloorConstructionExtension3"]);
            data.GroundFloorInsulationExtension3 = ConvertAdapter.ToString(objRow["GroundFloorInsulationExtension3"]);
            data.GroundFloorInsulationEvidenceExtension3 = ConvertAdapter.ToString(objRow["GroundFloorInsulationEvidenceExtension3"]);
            
            data.RoofConstructionExtension3 = ConvertAdapter.ToString(objRow["RoofConstructionExtension3"]);
            data.RoofAccessExtension3 = ConvertAdapter.ToBoolean(objRow["RoofAccessExtension3"]);
            data.RoofInsulationTypeExtension3 = ConvertAdapter.ToString(objRow["RoofInsulationTypeExtension3"]);
            data.RoofInsulationThicknessExtension3 = ConvertAdapter.ToString(objRow["RoofInsulationThicknessExtension3"]);
            data.RoofInsulationExtraExtension3 = ConvertAdapter.ToBoolean(objRow["RoofInsulationExtraExtension3"]);
            data.RoofInsulationEvidenceExtension3 = ConvertAdapter.ToString(objRow["RoofInsulationEvidenceExtension3"]);
            data.AgeBandRoofExtension3 = ConvertAdapter.ToString(objRow["AgeBandRoofExtension3"]);
            data.RoomsInRoofInsulationTypeExtension3 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationTypeExtension3"]);
            data.RoomsInRoofInsulationThicknessExtension3 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationThicknessExtension3"]);
            data.RoomsInRoofWallInsulationThicknessExtension3 = ConvertAdapter.ToString(objRow["RoomsInRoofWallInsulationThicknessExtension3"]);            
            data.RoomsInRoofInsulationEvidenceExtension3 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationEvidenceExtension3"]);    
        
            // Extension 4 is the last extension block. A fifth would need its own columns,
            // properties and lines both here and in the floor dimension section below.
            data.AgeBandExtension4 = ConvertAdapter.ToString(objRow["AgeBandExtension4"]);
            data.NoOfStoreysExtension4 = ConvertAdapter.ToInt16(objRow["NoOfStoreysExtension4"]);            
            
            data.WallConstructionExtension4 = ConvertAdapter.ToString(objRow["WallConstructionExtension4"]);
            data.WallInsulationExtension4 = ConvertAdapter.ToString(objRow["WallInsulationExtension4"]);
            data.WallInsulationEvidenceExtension4 = ConvertAdapter.ToString(objRow["WallInsulationEvidenceExtension4"]);
            
            data.GroundFloorConstructionExtension4 = ConvertAdapter.ToString(objRow["GroundFloorConstructionExtension4"]);
            data.GroundFloorInsulationExtension4 = ConvertAdapter.ToString(objRow["GroundFloorInsulationExtension4"]);
            data.GroundFloorInsulationEvidenceExtension4 = ConvertAdapter.ToString(objRow["GroundFloorInsulationEvidenceExtension4"]);            
            
            data.RoofConstructionExtension4 = ConvertAdapter.ToString(objRow["RoofConstructionExtension4"]);
            data.RoofAccessExtension4 = ConvertAdapter.ToBoolean(objRow["RoofAccessExtension4"]);
            data.RoofInsulationTypeExtension4 = ConvertAdapter.ToString(objRow["RoofInsulationTypeExtension4"]);
            data.RoofInsulationThicknessExtension4 = ConvertAdapter.ToString(objRow["RoofInsulationThicknessExtension4"]);
            data.RoofInsulationExtraExtension4 = ConvertAdapter.ToBoolean(objRow["RoofInsulationExtraExtension4"]);
            data.RoofInsulationEvidenceExtension4 = ConvertAdapter.ToString(objRow["RoofInsulationEvidenceExtension4"]);
            data.AgeBandRoofExtension4 = ConvertAdapter.ToString(objRow["AgeBandRoofExtension4"]);
            data.RoomsInRoofInsulationTypeExtension4 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationTypeExtension4"]);
            data.RoomsInRoofInsulationThicknessExtension4 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationThicknessExtension4"]);
            data.RoomsInRoofWallInsulationThicknessExtension4 = ConvertAdapter.ToString(objRow["RoomsInRoofWallInsulationThicknessExtension4"]);            
            data.RoomsInRoofInsulationEvidenceExtension4 = ConvertAdapter.ToString(objRow["RoomsInRoofInsulationEvidenceExtension4"]);            

            // The main window area is read as a string, while the per-window areas 1 to 12 are
            // read as doubles.
            data.WindowAreaMain = ConvertAdapter.ToString(objRow["WindowAreaMain"]);
            // DoubleGlazingPercentageMain is an Int16 read as stored. Nothing here keeps it
            // between 0 and 100 or ties it to the DoubleGlazingMultipleMain flag.
            data.DoubleGlazingMultipleMain = ConvertAdapter.ToBoolean(objRow["DoubleGlazingMultipleMain"]);
            data.DoubleGlazingPercentageMain = ConvertAdapter.ToInt16(objRow["DoubleGlazingPercentageMain"]);
            data.DoubleGlazingTypeMain = ConvertAdapter.ToString(objRow["DoubleGlazingTypeMain"]);
            // The glazing type and installed fields are both kept as text; neither is parsed into
            // another type here.
            data.DoubleGlazingInstalledMain = ConvertAdapter.ToString(objRow["DoubleGlazingInstalledMain"]);

            // Windows 1 to 12 are stored as parallel columns: location, type, area and rooflight
            // flag for each index. An entry's fields share the same number.
            data.WindowLocation1 = ConvertAdapter.ToString(objRow["WindowLocation1"]);
            // The four fields for each window index are read in separate runs, not one window at a
            // time. Window 5, for example, takes its values from "WindowLocation5", "WindowType5",
            // "WindowArea5" and "Rooflight5", which are read in four different places below.
            data.WindowLocation2 = ConvertAdapter.ToString(objRow["WindowLocation2"]);
            data.WindowLocation3 = ConvertAdapter.ToString(objRow["WindowLocation3"]);
            data.WindowLocation4 = ConvertAdapter.ToString(objRow["WindowLocation4"]);
            data.WindowLocation5 = ConvertAdapter.ToString(objRow["WindowLocation5"]);
            data.WindowLocation6 = ConvertAdapter.ToString(objRow["WindowLocation6"]);
            data.WindowLocation7 = ConvertAdapter.ToString(objRow["WindowLocation7"]);
            data.WindowLocation8 = ConvertAdapter.ToString(objRow["WindowLocation8"]);
            data.WindowLocation9 = ConvertAdapter.ToString(objRow["WindowLocation9"]);
            data.WindowLocation10 = ConvertAdapter.ToString(objRow["WindowLocation10"]);

            // Windows 11 and 12 are handled the same way as 1 to 10. Every run stops at 12, so a
            // thirteenth window has no column to come from.
            data.WindowLocation11 = ConvertAdapter.ToString(objRow["WindowLocation11"]);
            data.WindowLocation12 = ConvertAdapter.ToString(objRow["WindowLocation12"]);

            // WindowType values are strings, one per index, with no check that a type is present
            // when a location is.
            data.WindowType1 = ConvertAdapter.ToString(objRow["WindowType1"]);
            data.WindowType2 = ConvertAdapter.ToString(objRow["WindowType2"]);
            data.WindowType3 = ConvertAdapter.ToString(objRow["WindowType3"]);
            data.WindowType4 = ConvertAdapter.ToString(objRow["WindowType4"]);
            data.WindowType5 = ConvertAdapter.ToString(objRow["WindowType5"]);
            data.WindowType6 = ConvertAdapter.ToString(objRow["WindowType6"]);
            data.WindowType7 = ConvertAdapter.ToString(objRow["WindowType7"]);
            data.WindowType8 = ConvertAdapter.ToString(objRow["WindowType8"]);
            data.WindowType9 = ConvertAdapter.ToString(objRow["WindowType9"]);
            data.WindowType10 = ConvertAdapter.ToString(objRow["WindowType10"]);

            data.WindowType11 = ConvertAdapter.ToString(objRow["WindowType11"]);
            data.WindowType12 = ConvertAdapter.ToString(objRow["WindowType12"]);

            // The per-window areas are read separately from WindowAreaMain and are not added up
            // here, so this method forms no total from them.
            data.WindowArea1 = ConvertAdapter.ToDouble(objRow["WindowArea1"]);
            data.WindowArea2 = ConvertAdapter.ToDouble(objRow["WindowArea2"]);
            data.WindowArea3 = ConvertAdapter.ToDouble(objRow["WindowArea3"]);
            data.WindowArea4 = ConvertAdapter.ToDouble(objRow["WindowArea4"]);
            data.WindowArea5 = ConvertAdapter.ToDouble(objRow["WindowArea5"]);
            data.WindowArea6 = ConvertAdapter.ToDouble(objRow["WindowArea6"]);
            data.WindowArea7 = ConvertAdapter.ToDouble(objRow["WindowArea7"]);
            data.WindowArea8 = ConvertAdapter.ToDouble(objRow["WindowArea8"]);
            data.WindowArea9 = ConvertAdapter.ToDouble(objRow["WindowArea9"]);
            data.WindowArea10 = ConvertAdapter.ToDouble(objRow["WindowArea10"]);

            data.WindowArea11 = ConvertAdapter.ToDouble(objRow["WindowArea11"]);
            data.WindowArea12 = ConvertAdapter.ToDouble(objRow["WindowArea12"]);
            
            // Each rooflight flag is a separate boolean column, read whether or not that window's
            // other fields hold anything.
            data.Rooflight1 = ConvertAdapter.ToBoolean(objRow["Rooflight1"]);
            data.Rooflight2 = ConvertAdapter.ToBoolean(objRow["Rooflight2"]);
            data.Rooflight3 = ConvertAdapter.ToBoolean(objRow["Rooflight3"]);
            data.Rooflight4 = ConvertAdapter.ToBoolean(objRow["Rooflight4"]);
            data.Rooflight5 = ConvertAdapter.ToBoolean(objRow["Rooflight5"]);
            data.Rooflight6 = ConvertAdapter.ToBoolean(objRow["Rooflight6"]);
            data.Rooflight7 = ConvertAdapter.ToBoolean(objRow["Rooflight7"]);
            data.Rooflight8 = ConvertAdapter.ToBoolean(objRow["Rooflight8"]);
            data.Rooflight9 = ConvertAdapter.ToBoolean(objRow["Rooflight9"]);
            data.Rooflight10 = ConvertAdapter.ToBoolean(objRow["Rooflight10"]);

            data.Rooflight11 = ConvertAdapter.ToBoolean(objRow["Rooflight11"]);
            data.Rooflight12 = ConvertAdapter.ToBoolean(objRow["Rooflight12"]);

            // DimensionType is read as a string and loaded alongside the floor dimensions. Nothing
            // in this method converts those measurements.
            data.DimensionType = ConvertAdapter.ToString(objRow["DimensionType"]);        

            // Each floor reads area, height and perimeter as doubles, in that order, from columns
            // named after the floor. The ground floor of the main dwelling, for instance, uses
            // "GroundFloorArea", "GroundFloorHeight" and "GroundFloorPerimeter".
            data.GroundFloorArea = ConvertAdapter.ToDouble(objRow["GroundFloorArea"]);
            data.GroundFloorHeight = ConvertAdapter.ToDouble(objRow["GroundFloorHeight"]);
            data.GroundFloorPerimeter = ConvertAdapter.ToDouble(objRow["GroundFloorPerimeter"]);

            // The first and second floors follow the same three-field pattern as the ground floor.
            data.FirstFloorArea = ConvertAdapter.ToDouble(objRow["FirstFloorArea"]);
            data.FirstFloorHeight = ConvertAdapter.ToDouble(objRow["FirstFloorHeight"]);
            data.FirstFloorPerimeter = ConvertAdapter.ToDouble(objRow["FirstFloorPerimeter"]);

            data.SecondFloorArea = ConvertAdapter.ToDouble(objRow["SecondFloorArea"]);
            data.SecondFloorHeight = ConvertAdapter.ToDouble(objRow["SecondFloorHeight"]);
            data.SecondFloorPerimeter = ConvertAdapter.ToDouble(objRow["SecondFloorPerimeter"]);

            // The third floor fields are not read in the same order as the other floors.
            // ThirdFloorAreaExtension is read here, and ThirdFloorHeight with the rest of the
            // third floor extension fields comes further down. Every assignment stands alone, so
            // this order does not change the result.
            data.ThirdFloorArea = ConvertAdapter.ToDouble(objRow["ThirdFloorArea"]);
            data.ThirdFloorAreaExtension = ConvertAdapter.ToDouble(objRow["ThirdFloorAreaExtension"]);
            // ThirdFloorPerimeter is the main dwelling's third floor perimeter. The extension 1
            // perimeter is a different field, read from "ThirdFloorPerimeterExtension" further on.
            data.ThirdFloorPerimeter = ConvertAdapter.ToDouble(objRow["ThirdFloorPerimeter"]);

            // The fourth to seventh floors are read with all three fields together, the same as
            // the ground to second floors.
            data.FourthFloorArea = ConvertAdapter.ToDouble(objRow["FourthFloorArea"]);
            data.FourthFloorHeight = ConvertAdapter.ToDouble(objRow["FourthFloorHeight"]);
            data.FourthFloorPerimeter = ConvertAdapter.ToDouble(objRow["FourthFloorPerimeter"]);

            data.FifthFloorArea = ConvertAdapter.ToDouble(objRow["FifthFloorArea"]);
            data.FifthFloorHeight = ConvertAdapter.ToDouble(objRow["FifthFloorHeight"]);
            data.FifthFloorPerimeter = ConvertAdapter.ToDouble(objRow["FifthFloorPerimeter"]);

            data.SixthFloorArea = ConvertAdapter.ToDouble(objRow["SixthFloorArea"]);
            data.SixthFloorHeight = ConvertAdapter.ToDouble(objRow["SixthFloorHeight"]);
            data.SixthFloorPerimeter = ConvertAdapter.ToDouble(objRow["SixthFloorPerimeter"]);

            // The seventh floor is the highest floor read, so no column exists here for a storey
            // above it.
            data.SeventhFloorArea = ConvertAdapter.ToDouble(objRow["SeventhFloorArea"]);
            data.SeventhFloorHeight = ConvertAdapter.ToDouble(objRow["SeventhFloorHeight"]);
            data.SeventhFloorPerimeter = ConvertAdapter.ToDouble(objRow["SeventhFloorPerimeter"]);
            
            // The main dwelling has a single roof floor area, with no height or perimeter. The
            // same holds for each extension.
            data.RoofFloorArea = ConvertAdapter.ToDouble(objRow["RoofFloorArea"]);
            
            // Floor dimensions for extension 1 carry the suffix "Extension". Extensions 2 to 4 add
            // their number after it.
            data.GroundFloorAreaExtension = ConvertAdapter.ToDouble(objRow["GroundFloorAreaExtension"]);
            // Extension 1 dimensions are read floor by floor from ground to seventh, then its roof
            // floor area. Its third floor area was already read with the main floors, so this
            // block goes from the second floor straight to the third floor height.
            data.GroundFloorHeightExtension = ConvertAdapter.ToDouble(objRow["GroundFloorHeightExtension"]);
            data.GroundFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["GroundFloorPerimeterExtension"]);

            data.FirstFloorAreaExtension = ConvertAdapter.ToDouble(objRow["FirstFloorAreaExtension"]);
            data.FirstFloorHeightExtension = ConvertAdapter.ToDouble(objRow["FirstFloorHeightExtension"]);
            data.FirstFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["FirstFloorPerimeterExtension"]);

            data.SecondFloorAreaExtension = ConvertAdapter.ToDouble(objRow["SecondFloorAreaExtension"]);
            data.SecondFloorHeightExtension = ConvertAdapter.ToDouble(objRow["SecondFloorHeightExtension"]);
            data.SecondFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["SecondFloorPerimeterExtension"]);

            // ThirdFloorHeight has no suffix, so it fills the main dwelling's third floor height,
            // not an extension's, even though it sits among the extension 1 reads.
            data.ThirdFloorHeight = ConvertAdapter.ToDouble(objRow["ThirdFloorHeight"]);
            data.ThirdFloorHeightExtension = ConvertAdapter.ToDouble(objRow["ThirdFloorHeightExtension"]);
            data.ThirdFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["ThirdFloorPerimeterExtension"]);

            data.FourthFloorAreaExtension = ConvertAdapter.ToDouble(objRow["FourthFloorAreaExtension"]);
            data.FourthFloorHeightExtension = ConvertAdapter.ToDouble(objRow["FourthFloorHeightExtension"]);
            data.FourthFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["FourthFloorPerimeterExtension"]);

            data.FifthFloorAreaExtension = ConvertAdapter.ToDouble(objRow["FifthFloorAreaExtension"]);
            data.FifthFloorHeightExtension = ConvertAdapter.ToDouble(objRow["FifthFloorHeightExtension"]);
            data.FifthFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["FifthFloorPerimeterExtension"]);

            data.SixthFloorAreaExtension = ConvertAdapter.ToDouble(objRow["SixthFloorAreaExtension"]);
            data.SixthFloorHeightExtension = ConvertAdapter.ToDouble(objRow["SixthFloorHeightExtension"]);
            data.SixthFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["SixthFloorPerimeterExtension"]);

            data.SeventhFloorAreaExtension = ConvertAdapter.ToDouble(objRow["SeventhFloorAreaExtension"]);
            data.SeventhFloorHeightExtension = ConvertAdapter.ToDouble(objRow["SeventhFloorHeightExtension"]);
            data.SeventhFloorPerimeterExtension = ConvertAdapter.ToDouble(objRow["SeventhFloorPerimeterExtension"]);

            data.RoofFloorAreaExtension = ConvertAdapter.ToDouble(objRow["RoofFloorAreaExtension"]);

            // Extension 2 dimensions use the full ground to seventh floor pattern with the suffix
            // "Extension2". Its third floor, for example, reads "ThirdFloorAreaExtension2",
            // "ThirdFloorHeightExtension2" and "ThirdFloorPerimeterExtension2" together.
            data.GroundFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["GroundFloorAreaExtension2"]);
            data.GroundFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["GroundFloorHeightExtension2"]);
            data.GroundFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["GroundFloorPerimeterExtension2"]);

            data.FirstFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["FirstFloorAreaExtension2"]);
            data.FirstFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["FirstFloorHeightExtension2"]);
            data.FirstFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["FirstFloorPerimeterExtension2"]);

            data.SecondFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["SecondFloorAreaExtension2"]);
            data.SecondFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["SecondFloorHeightExtension2"]);
            data.SecondFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["SecondFloorPerimeterExtension2"]);

            data.ThirdFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["ThirdFloorAreaExtension2"]);
            data.ThirdFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["ThirdFloorHeightExtension2"]);
            data.ThirdFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["ThirdFloorPerimeterExtension2"]);

            data.FourthFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["FourthFloorAreaExtension2"]);
            data.FourthFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["FourthFloorHeightExtension2"]);
            data.FourthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["FourthFloorPerimeterExtension2"]);

            data.FifthFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["FifthFloorAreaExtension2"]);
            data.FifthFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["FifthFloorHeightExtension2"]);
            data.FifthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["FifthFloorPerimeterExtension2"]);

            data.SixthFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["SixthFloorAreaExtension2"]);
            data.SixthFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["SixthFloorHeightExtension2"]);
            data.SixthFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["SixthFloorPerimeterExtension2"]);

            data.SeventhFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["SeventhFloorAreaExtension2"]);
            data.SeventhFloorHeightExtension2 = ConvertAdapter.ToDouble(objRow["SeventhFloorHeightExtension2"]);
            data.SeventhFloorPerimeterExtension2 = ConvertAdapter.ToDouble(objRow["SeventhFloorPerimeterExtension2"]);

            data.RoofFloorAreaExtension2 = ConvertAdapter.ToDouble(objRow["RoofFloorAreaExtension2"]);

            // Extension 3 repeats the same floor pattern with the suffix "Extension3".
            data.GroundFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["GroundFloorAreaExtension3"]);
            data.GroundFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["GroundFloorHeightExtension3"]);
            data.GroundFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["GroundFloorPerimeterExtension3"]);

            data.FirstFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["FirstFloorAreaExtension3"]);
            data.FirstFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["FirstFloorHeightExtension3"]);
            data.FirstFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["FirstFloorPerimeterExtension3"]);

            data.SecondFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["SecondFloorAreaExtension3"]);
            data.SecondFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["SecondFloorHeightExtension3"]);
            data.SecondFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["SecondFloorPerimeterExtension3"]);

            data.ThirdFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["ThirdFloorAreaExtension3"]);
            data.ThirdFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["ThirdFloorHeightExtension3"]);
            data.ThirdFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["ThirdFloorPerimeterExtension3"]);

            data.FourthFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["FourthFloorAreaExtension3"]);
            data.FourthFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["FourthFloorHeightExtension3"]);
            data.FourthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["FourthFloorPerimeterExtension3"]);

            data.FifthFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["FifthFloorAreaExtension3"]);
            data.FifthFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["FifthFloorHeightExtension3"]);
            data.FifthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["FifthFloorPerimeterExtension3"]);

            data.SixthFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["SixthFloorAreaExtension3"]);
            data.SixthFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["SixthFloorHeightExtension3"]);
            data.SixthFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["SixthFloorPerimeterExtension3"]);

            data.SeventhFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["SeventhFloorAreaExtension3"]);
            data.SeventhFloorHeightExtension3 = ConvertAdapter.ToDouble(objRow["SeventhFloorHeightExtension3"]);
            data.SeventhFloorPerimeterExtension3 = ConvertAdapter.ToDouble(objRow["SeventhFloorPerimeterExtension3"]);

            data.RoofFloorAreaExtension3 = ConvertAdapter.ToDouble(objRow["RoofFloorAreaExtension3"]);

            // Extension 4 uses the suffix "Extension4" and is the last block of floor dimensions.
            data.GroundFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["GroundFloorAreaExtension4"]);
            data.GroundFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["GroundFloorHeightExtension4"]);
            data.GroundFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["GroundFloorPerimeterExtension4"]);

            data.FirstFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["FirstFloorAreaExtension4"]);
            data.FirstFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["FirstFloorHeightExtension4"]);
            data.FirstFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["FirstFloorPerimeterExtension4"]);

            data.SecondFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["SecondFloorAreaExtension4"]);
            data.SecondFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["SecondFloorHeightExtension4"]);
            data.SecondFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["SecondFloorPerimeterExtension4"]);

            data.ThirdFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["ThirdFloorAreaExtension4"]);
            data.ThirdFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["ThirdFloorHeightExtension4"]);
            data.ThirdFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["ThirdFloorPerimeterExtension4"]);

            data.FourthFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["FourthFloorAreaExtension4"]);
            data.FourthFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["FourthFloorHeightExtension4"]);
            data.FourthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["FourthFloorPerimeterExtension4"]);

            data.FifthFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["FifthFloorAreaExtension4"]);
            data.FifthFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["FifthFloorHeightExtension4"]);
            data.FifthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["FifthFloorPerimeterExtension4"]);

            data.SixthFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["SixthFloorAreaExtension4"]);
            data.SixthFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["SixthFloorHeightExtension4"]);
            data.SixthFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["SixthFloorPerimeterExtension4"]);

            data.SeventhFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["SeventhFloorAreaExtension4"]);
            data.SeventhFloorHeightExtension4 = ConvertAdapter.ToDouble(objRow["SeventhFloorHeightExtension4"]);
            data.SeventhFloorPerimeterExtension4 = ConvertAdapter.ToDouble(objRow["SeventhFloorPerimeterExtension4"]);

            data.RoofFloorAreaExtension4 = ConvertAdapter.ToDouble(objRow["RoofFloorAreaExtension4"]);

            // The primary heating fields come in two sets: no suffix for the first system and "_2"
            // for the second. The second set also has BoilerDHWOnly_2 and BoilerFraction_2, which
            // the first set does not.
            data.PrimaryHeatingType1 = ConvertAdapter.ToString(objRow["PrimaryHeatingType1"]);
            // The first system's four heating type strings are not read together. Types 1 and 2
            // come first, then the four boiler identification fields, then types 3 and 4.
            data.PrimaryHeatingType2 = ConvertAdapter.ToString(objRow["PrimaryHeatingType2"]);
            // BoilerSelect, manufacturer, model and version are all text copied as stored. Nothing
            // here looks the boiler up or checks that the four belong together.
            data.BoilerSelect = ConvertAdapter.ToString(objRow["BoilerSelect"]);
            data.BoilerManufacturer = ConvertAdapter.ToString(objRow["BoilerManufacturer"]);
            data.BoilerModel = ConvertAdapter.ToString(objRow["BoilerModel"]);
            data.BoilerVersion = ConvertAdapter.ToString(objRow["BoilerVersion"]);
            data.PrimaryHeatingType3 = ConvertAdapter.ToString(objRow["PrimaryHeatingType3"]);
            data.PrimaryHeatingType4 = ConvertAdapter.ToString(objRow["PrimaryHeatingType4"]);            
            // PrimaryHeatingControlType is a string here. The numeric HeatingCodeControls is read
            // later from its own column, and neither is derived from the other.
            data.PrimaryHeatingControlType = ConvertAdapter.ToString(objRow["PrimaryHeatingControlType"]);

            // FlueType and FanAssistedPresent come from their own columns. The _FlueType and
            // _FanAssisted fields later in the method are read from different columns and are not
            // set from these.
            data.FlueType = ConvertAdapter.ToString(objRow["FlueType"]);
            data.FanAssistedPresent = ConvertAdapter.ToBoolean(objRow["FanAssistedPresent"]);
            data.PrimaryHeatingEmitterType = ConvertAdapter.ToString(objRow["PrimaryHeatingEmitterType"]);
            data.MeterType = ConvertAdapter.ToString(objRow["MeterType"]);

            // MainsGasAvailable is a flag and NoOfOpenChimneys an Int16 count; both are taken as
            // stored with no range check.
            data.MainsGasAvailable = ConvertAdapter.ToBoolean(objRow["MainsGasAvailable"]);
            data.NoOfOpenChimneys = ConvertAdapter.ToInt16(objRow["NoOfOpenChimneys"]);

            // The second system repeats the first system's columns with "_2" appended, so the
            // third heating type of the second system comes from "PrimaryHeatingType3_2".
            data.PrimaryHeatingType1_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingType1_2"]);
            data.PrimaryHeatingType2_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingType2_2"]);
            data.BoilerSelect_2 = ConvertAdapter.ToString(objRow["BoilerSelect_2"]);
            data.BoilerManufacturer_2 = ConvertAdapter.ToString(objRow["BoilerManufacturer_2"]);
            data.BoilerModel_2 = ConvertAdapter.ToString(objRow["BoilerModel_2"]);
            data.BoilerVersion_2 = ConvertAdapter.ToString(objRow["BoilerVersion_2"]);
            data.PrimaryHeatingType3_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingType3_2"]);
            data.PrimaryHeatingType4_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingType4_2"]);
            data.BoilerDHWOnly_2 = ConvertAdapter.ToBoolean(objRow["BoilerDHWOnly_2"]);
            // BoilerFraction_2 is a double read straight from the row. No range check or
            // complement against the first system happens here.
            data.BoilerFraction_2 = ConvertAdapter.ToDouble(objRow["BoilerFraction_2"]);
            // The second system's control type, flue, fan and emitter follow in the same order as
            // the first system's.
            data.PrimaryHeatingControlType_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingControlType_2"]);

            data.FlueType_2 = ConvertAdapter.ToString(objRow["FlueType_2"]);
            data.FanAssistedPresent_2 = ConvertAdapter.ToBoolean(objRow["FanAssistedPresent_2"]);
            data.PrimaryHeatingEmitterType_2 = ConvertAdapter.ToString(objRow["PrimaryHeatingEmitterType_2"]);

            // The CHP fuel is text, while its two efficiencies and CHPfraction are doubles. No
            // check here keeps the efficiencies or the fraction within any range.
            data.CHPFuel = ConvertAdapter.ToString(objRow["CHPFuel"]);
            data.CHPHeatEfficiency = ConvertAdapter.ToDouble(objRow["CHPHeatEfficiency"]);
            data.CHPElectricalEfficiency = ConvertAdapter.ToDouble(objRow["CHPElectricalEfficiency"]);
            // The column "CHPFraction" fills the property CHPfraction. The match relies on
            // case-insensitive column lookup.
            data.CHPfraction = ConvertAdapter.ToDouble(objRow["CHPFraction"]);

            // MainsDistributionType is a single string, read once for the whole record rather than
            // once per heating system.
            data.MainsDistributionType = ConvertAdapter.ToString(objRow["MainsDistributionType"]);

            // Secondary heating has two type strings and no boiler fields. The water heating type
            // and fuel follow as text.
            data.SecondaryHeatingType1 = ConvertAdapter.ToString(objRow["SecondaryHeatingType1"]);
            data.SecondaryHeatingType2 = ConvertAdapter.ToString(objRow["SecondaryHeatingType2"]);
            data.WaterHeatingType = ConvertAdapter.ToString(objRow["WaterHeatingType"]);
            // The two immersion flags are independent booleans, both read whatever the water
            // heating type is.
            data.ElectricImmersionSeparateCylinder = ConvertAdapter.ToBoolean(objRow["ElectricImmersionSeparateCylinder"]);
            data.ElectricImmersionOffPeak = ConvertAdapter.ToBoolean(objRow["ElectricImmersionOffPeak"]);
            data.WaterHeatingFuel = ConvertAdapter.ToString(objRow["WaterHeatingFuel"]);

            // Cylinder size and insulation thickness are strings here, unlike _StoreVolume and
            // _StoreInsulationThickness further on, which are numeric.
            data.CylinderSize = ConvertAdapter.ToString(objRow["CylinderSize"]);
            data.CylinderInsulationType = ConvertAdapter.ToString(objRow["CylinderInsulationType"]);
            data.CylinderInsulationThickness = ConvertAdapter.ToString(objRow["CylinderInsulationThickness"]);
            data.CylinderStatPresent = ConvertAdapter.ToBoolean(objRow["CylinderStatPresent"]);
            
            // SolarHeatingPresent is only a flag; no solar sizes or areas are read in this method.
            data.SolarHeatingPresent = ConvertAdapter.ToBoolean(objRow["SolarHeatingPresent"]);                        

            // The DHW-only group holds source, fuel, heat and electrical efficiencies and a
            // fraction. The efficiencies and fraction are doubles taken as stored, with no check
            // against the CHP or boiler fractions.
            data.DHWOnlySource = ConvertAdapter.ToString(objRow["DHWOnlySource"]);
            data.DHWOnlyFuel = ConvertAdapter.ToString(objRow["DHWOnlyFuel"]);
            data.DHWOnlyHeatEfficiency = ConvertAdapter.ToDouble(objRow["DHWOnlyHeatEfficiency"]);
            data.DHWOnlyFraction = ConvertAdapter.ToDouble(objRow["DHWOnlyFraction"]);
            data.DHWOnlyElectricalEfficiency = ConvertAdapter.ToDouble(objRow["DHWOnlyElectricalEfficiency"]);

            // DHWOnlyCharging and the DHW-only distribution type are strings, kept apart from
            // MainsDistributionType above.
            data.DHWOnlyCharging = ConvertAdapter.ToString(objRow["DHWOnlyCharging"]);
            data.DHWOnlyMainsDistributionType = ConvertAdapter.ToString(objRow["DHWOnlyMainsDistributionType"]);

            // NoOfLights and NoOfLEL are separate Int16 counts. Nothing here checks that the
            // low-energy count stays within the total, or that LELPercentage agrees with the two
            // counts.
            data.NoOfLights = ConvertAdapter.ToInt16(objRow["NoOfLights"]);
            data.NoOfLEL = ConvertAdapter.ToInt16(objRow["NoOfLEL"]);
            // The column "LELpercentage" fills LELPercentage, again relying on case-insensitive
            // lookup.
            data.LELPercentage = ConvertAdapter.ToInt16(objRow["LELpercentage"]);

            // PVpresent and PVknown are independent flags, and the PV fields below are read even
            // when PVpresent is false.
            data.PVpresent = ConvertAdapter.ToBoolean(objRow["PVpresent"]);
            data.PVknown = ConvertAdapter.ToBoolean(objRow["PVknown"]);            
            // PVpower is read as Int16 from the row. The separate _PVPower property is set to 0.0
            // at the end of this method and is not read from any column.
            data.PVpower = ConvertAdapter.ToInt16(objRow["PVpower"]);
            // Angle, orientation and shading are stored as strings, not as numbers.
            data.PVangle = ConvertAdapter.ToString(objRow["PVangle"]);
            data.PVorientation = ConvertAdapter.ToString(objRow["PVorientation"]);
            data.PVshading = ConvertAdapter.ToString(objRow["PVshading"]);
            // PVpercentage is an Int16 and, like the glazing percentage, is not limited to 0 to
            // 100 here.
            data.PVpercentage = ConvertAdapter.ToInt16(objRow["PVpercentage"]);

            // WTPresent is a single flag; no further wind turbine fields are read.
            data.WTPresent = ConvertAdapter.ToBoolean(objRow["WTPresent"]);

            // FixedAirConditioningPresent is only a presence flag, with no related sizes read.
            data.FixedAirConditioningPresent = ConvertAdapter.ToBoolean(objRow["FixedAirConditioningPresent"]);

            // The conservatory type is text and its area and perimeter are doubles. These fields
            // are read whatever the type holds, so every row sets them from its columns.
            data.ConservatoryType = ConvertAdapter.ToString(objRow["ConservatoryType"]);
            data.ConservatoryArea = ConvertAdapter.ToDouble(objRow["ConservatoryArea"]);
            data.ConservatoryPerimeter = ConvertAdapter.ToDouble(objRow["ConservatoryPerimeter"]);
            // ConservatoryHeight is kept as a string, while its area and perimeter are doubles.
            data.ConservatoryHeight = ConvertAdapter.ToString(objRow["ConservatoryHeight"]);
            data.ConservatoryDoubleGlazed = ConvertAdapter.ToBoolean(objRow["ConservatoryDoubleGlazed"]);

            // The block fields hold a corridor type string, a wall length as a double, and floor
            // level and storey count as Int16. BlockFloorLevel is not compared with
            // BlockNoOfStoreys here.
            data.BlockCorridorType = ConvertAdapter.ToString(objRow["BlockCorridorType"]);

            data.BlockWallLength = ConvertAdapter.ToDouble(objRow["BlockWallLength"]);
            data.BlockFloorLevel = ConvertAdapter.ToInt16(objRow["BlockFloorLevel"]);
            data.BlockNoOfStoreys = ConvertAdapter.ToInt16(objRow["BlockNoOfStoreys"]);
            

            // Comments is the only column read inside a try. Any exception here, including a
            // missing column, is ignored and Comments keeps the value it had on the new object, so
            // rows without this column still load.
            try
            {
                data.Comments = ConvertAdapter.ToString(objRow["Comments"]);
            }
            catch
            { }
            // The rating results are copied as stored. Nothing here recalculates them from the
            // survey inputs above.
            data.SAPrating = ConvertAdapter.ToInt16(objRow["SAPrating"]);
            // "SAPvalue", "SAPband", "EIrating", "EIvalue", "EIband", "DERvalue", "TERrating",
            // "TERvalue" and "CO2emissions" differ from their property names only in case.
            data.SAPValue = ConvertAdapter.ToDouble(objRow["SAPvalue"]);
            // SAPBand is read from its own column rather than worked out from SAPValue or
            // SAPrating, so the three disagree whenever the row's values do.
            data.SAPBand = ConvertAdapter.ToString(objRow["SAPband"]);
            data.EIRating = ConvertAdapter.ToInt16(objRow["EIrating"]);
            data.EIValue = ConvertAdapter.ToDouble(objRow["EIvalue"]);
            data.EIBand = ConvertAdapter.ToString(objRow["EIband"]);
            // DERrating and TERRating are doubles, while SAPrating and EIRating above are Int16;
            // each result keeps the type of its property.
            data.DERrating = ConvertAdapter.ToDouble(objRow["DERrating"]);
            data.DERValue = ConvertAdapter.ToDouble(objRow["DERvalue"]);
            data.TERRating = ConvertAdapter.ToDouble(objRow["TERrating"]);
            data.TERValue = ConvertAdapter.ToDouble(objRow["TERvalue"]);
            data.CO2Emissions = ConvertAdapter.ToDouble(objRow["CO2emissions"]);
            // PrimaryEnergy, PrimaryEnergyM2 and EnergyCost are stored results too.
            // PrimaryEnergyM2 is read directly, not divided out from PrimaryEnergy and a floor
            // area.
            data.PrimaryEnergy = ConvertAdapter.ToDouble(objRow["PrimaryEnergy"]);
            data.PrimaryEnergyM2 = ConvertAdapter.ToDouble(objRow["PrimaryEnergyM2"]);
            data.EnergyCost = ConvertAdapter.ToDouble(objRow["EnergyCost"]);

            // The two RHI values are doubles copied as stored.
            data.RHISpaceHeating = ConvertAdapter.ToDouble(objRow["RHISpaceHeating"]);
            data.RHIWaterHeating = ConvertAdapter.ToDouble(objRow["RHIWaterHeating"]);

            // PropertyCode and EnergyCode are Int32 values copied without any lookup.
            data.PropertyCode = ConvertAdapter.ToInt32(objRow["PropertyCode"]);
            data.EnergyCode = ConvertAdapter.ToInt32(objRow["EnergyCode"]);

            // EDVersion is text and is paired with the date on the next line.
            data.EDVersion = ConvertAdapter.ToString(objRow["EDVersion"]);
            // The ED and boiler database dates are nullable, like SurveyDate, so an empty date
            // stays null.
            data.EDDate = ConvertAdapter.ToNullableDateTime(objRow["EDDate"]);

            // BoilerDatabaseVersion is text and is paired with BoilerDatabaseDate on the next
            // line.
            data.BoilerDatabaseVersion = ConvertAdapter.ToString(objRow["BoilerDatabaseVersion"]);
            data.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(objRow["BoilerDatabaseDate"]);

            // HeatingSeparate is a flag read from the row. Nothing here sets it from whether the
            // second heating system fields hold values.
            data.HeatingSeparate = ConvertAdapter.ToBoolean(objRow["HeatingSeparate"]);

            // From here the stored heating results for the first system are read: group,
            // efficiency and boiler code, then flags, counts and numeric codes. They are taken as
            // saved and are not recomputed from the text fields read earlier.
            data.PrimaryHeatingGroup = ConvertAdapter.ToInt32(objRow["PrimaryHeatingGroup"]);
            data.BoilerEfficiency = ConvertAdapter.ToDouble(objRow["BoilerEfficiency"]);
            data.BoilerCode = ConvertAdapter.ToInt32(objRow["BoilerCode"]);
            data.AutoFanAssisted = ConvertAdapter.ToBoolean(objRow["AutoFanAssisted"]);
            data.NoOfWarmAir = ConvertAdapter.ToInt16(objRow["NoOfWarmAir"]);
            data.CondensingBoiler = ConvertAdapter.ToBoolean(objRow["CondensingBoiler"]);
            // The heating, fuel and control codes are Int32 values from their own columns.
            // PrimaryHeatingType1 to 4 and PrimaryHeatingControlType are not mapped to these codes
            // here.
            data.HeatingCodePrimary = ConvertAdapter.ToInt32(objRow["HeatingCodePrimary"]);
            data.FuelCodePrimary = ConvertAdapter.ToInt32(objRow["FuelCodePrimary"]);
            data.HeatingCodeControls = ConvertAdapter.ToInt32(objRow["HeatingCodeControls"]);
            // The fields with a leading underscore are stored in their own columns with the same
            // underscore. They are read like any other column and are not derived from the boiler
            // fields above.
            data._LastYearOfManufacture = ConvertAdapter.ToString(objRow["_LastYearOfManufacture"]);
            data._MainType = ConvertAdapter.ToString(objRow["_MainType"]);
            data._FlueType = ConvertAdapter.ToString(objRow["_FlueType"]);
            data._StoreType = ConvertAdapter.ToString(objRow["_StoreType"]);
            // _StoreVolume is a double and _StoreInsulationThickness an Int16, while _StoreType
            // and _StoreInsulationType stay text.
            data._StoreVolume = ConvertAdapter.ToDouble(objRow["_StoreVolume"]);
            data._StoreInsulationType = ConvertAdapter.ToString(objRow["_StoreInsulationType"]);
            data._StoreInsulationThickness = ConvertAdapter.ToInt16(objRow["_StoreInsulationThickness"]);
            // _AutoCombi, _StorageCombi and _Combi are three separate flags, and nothing here
            // prevents more than one being true.
            data._AutoCombi = ConvertAdapter.ToBoolean(objRow["_AutoCombi"]);
            data._StorageCombi = ConvertAdapter.ToBoolean(objRow["_StorageCombi"]);
            data._Combi = ConvertAdapter.ToBoolean(objRow["_Combi"]);
            data._FanAssisted = ConvertAdapter.ToBoolean(objRow["_FanAssisted"]);
            // The two boiler E values are doubles copied as stored.
            data._BoilerECase = ConvertAdapter.ToDouble(objRow["_BoilerECase"]);
            data._BoilerEWater = ConvertAdapter.ToDouble(objRow["_BoilerEWater"]);
            data._ServiceProvision = ConvertAdapter.ToString(objRow["_ServiceProvision"]);
            data._HWVessel = ConvertAdapter.ToString(objRow["_HWVessel"]);

            // This second block of heating results mirrors the block above, field for field, with
            // the "_2" suffix. Changes to one block should be repeated in the other.
            data.PrimaryHeatingGroup_2 = ConvertAdapter.ToInt32(objRow["PrimaryHeatingGroup_2"]);
            // BoilerEfficiency_2 holds the second system's efficiency the same way
            // BoilerEfficiency holds the first's, read from its own column.
            data.BoilerEfficiency_2 = ConvertAdapter.ToDouble(objRow["BoilerEfficiency_2"]);
            data.BoilerCode_2 = ConvertAdapter.ToInt32(objRow["BoilerCode_2"]);
            data.AutoFanAssisted_2 = ConvertAdapter.ToBoolean(objRow["AutoFanAssisted_2"]);
            data.NoOfWarmAir_2 = ConvertAdapter.ToInt16(objRow["NoOfWarmAir_2"]);
            data.CondensingBoiler_2 = ConvertAdapter.ToBoolean(objRow["CondensingBoiler_2"]);
            data.HeatingCodePrimary_2 = ConvertAdapter.ToInt32(objRow["HeatingCodePrimary_2"]);
            data.FuelCodePrimary_2 = ConvertAdapter.ToInt32(objRow["FuelCodePrimary_2"]);
            data.HeatingCodeControls_2 = ConvertAdapter.ToInt32(objRow["HeatingCodeControls_2"]);
            // The underscored fields of the second system put "_2" at the end, after the leading
            // underscore, so the second store volume comes from "_StoreVolume_2".
            data._LastYearOfManufacture_2 = ConvertAdapter.ToString(objRow["_LastYearOfManufacture_2"]);
            data._MainType_2 = ConvertAdapter.ToString(objRow["_MainType_2"]);
            data._FlueType_2 = ConvertAdapter.ToString(objRow["_FlueType_2"]);
            data._StoreType_2 = ConvertAdapter.ToString(objRow["_StoreType_2"]);
            data._StoreVolume_2 = ConvertAdapter.ToDouble(objRow["_StoreVolume_2"]);
            data._StoreInsulationType_2 = ConvertAdapter.ToString(objRow["_StoreInsulationType_2"]);
            data._StoreInsulationThickness_2 = ConvertAdapter.ToInt16(objRow["_StoreInsulationThickness_2"]);
            data._AutoCombi_2 = ConvertAdapter.ToBoolean(objRow["_AutoCombi_2"]);
            data._StorageCombi_2 = ConvertAdapter.ToBoolean(objRow["_StorageCombi_2"]);
            data._Combi_2 = ConvertAdapter.ToBoolean(objRow["_Combi_2"]);
            data._FanAssisted_2 = ConvertAdapter.ToBoolean(objRow["_FanAssisted_2"]);
            data._BoilerECase_2 = ConvertAdapter.ToDouble(objRow["_BoilerECase_2"]);
            data._BoilerEWater_2 = ConvertAdapter.ToDouble(objRow["_BoilerEWater_2"]);
            data._ServiceProvision_2 = ConvertAdapter.ToString(objRow["_ServiceProvision_2"]);
            data._HWVessel_2 = ConvertAdapter.ToString(objRow["_HWVessel_2"]);

            // Secondary, water and DHW-only heating have a single set of code columns, with no
            // "_2" counterpart.
            data.HeatingCodeSecondary = ConvertAdapter.ToInt32(objRow["HeatingCodeSecondary"]);
            data.FuelCodeSecondary = ConvertAdapter.ToInt32(objRow["FuelCodeSecondary"]);
            data.HeatingCodeWater = ConvertAdapter.ToInt32(objRow["HeatingCodeWater"]);
            data.FuelCodeWater = ConvertAdapter.ToInt32(objRow["FuelCodeWater"]);
            // The DHW-only code columns put "DHWOnly" first in the name, unlike the other code
            // columns, which put the role last. Compare "HeatingCodeWater" with
            // "DHWOnlyHeatingCode".
            data.DHWOnlyHeatingCode = ConvertAdapter.ToInt32(objRow["DHWOnlyHeatingCode"]);
            data.DHWOnlyFuelCode = ConvertAdapter.ToInt32(objRow["DHWOnlyFuelCode"]);
            //The below fields did not exists in VirtualSurveyDetail table
            data._PercentDraughtStripped = 0.0;
            // No column is read for this field. Every loaded record starts with secondary glazing
            // off.
            data.ApplySecondaryGlazing = false;
            // _PVPower is always 0.0 after loading, whatever the PVpower column holds.
            data._PVPower = 0.0;
            
            // The returned object is always new; the row is not kept or changed.
            return data;
        }
        #endregion
    }
}
