using System;
using System.Drawing;
using System.Windows.Forms;

using RdSAP2009;
using static RdSAP2009.SAP2009Calculations;
using System.Data.SqlServerCe;

namespace Lifespan
{
    public partial class FormRdSAP2009_Modify : Form
    {
        /// <summary>
        /// Copies the form's entries into reNormal and returns false only when the property
        /// description text has no matching code in ED_RPD. The record is still filled in that
        /// case, so the caller decides whether to keep it. In normal mode every section is written.
        /// In batch mode only the sections guarded by the chosen intBatchApplyMode are written, and
        /// every other field keeps the value it already had in reNormal.
        /// </summary>
        private bool SaveData()
        {
            // A fresh interface is made on each call and is used here only for the property
            // description lookup.
            SAP2005SqlInterface objLocalSqlInterface = new SAP2005SqlInterface();

            // Built and used only inside the normal-mode lookup branch, so a batch save never
            // queries the database through objLocalSqlInterface, even though that object is still
            // created.
            string strSQLFilter;
            // Passed by ref to sqlFindField, so it needs a value before the call. Null is that
            // starting value, and it is only read after the lookup reports success.
            object objValue = null;
            // Stays 0 when the lookup fails, and that 0 is what reNormal.RPD receives. In batch
            // mode it is never assigned or stored, so the saved RPD is left alone.
            int intRPDCode = 0;
            // Assigned only by the SaveAddenda call in the normal branch. Every read of it sits
            // inside that same branch, so in batch mode it stays null without being dereferenced.
            int[] intAddendaCode = null;
            // Starts true and is cleared only by a failed property description lookup. No
            // conversion below changes it, and a bad numeric entry throws instead.
            bool fOk = true;

            // Start a new record
            if (fModeNormal)
            {
                // Only normal mode replaces the record. Batch mode must keep the existing reNormal
                // so that the sections it skips keep their saved values.
                reNormal = new RdSAP2009.SAP2009.RdSAP2009Data();
            }

            // Written in both modes from the form's intPropertyCode. A new normal-mode record gets
            // its property key here, and a batch save writes the key again onto the existing
            // record.
            reNormal.PropertyCode = intPropertyCode;
            // These three are set in both modes, so a batch update also marks the record as
            // updated.
            reNormal.CloneType = 2;
            // Nothing in this method sets Updated back to false. A Roof batch whose entries match
            // the stored values still marks the record as updated.
            reNormal.Updated = true;

            // The stored results are zeroed in both modes, because any change of input makes
            // earlier ratings, emissions and costs stale. Until a new calculation runs, the record
            // carries zeros rather than figures for the old inputs.
            reNormal.TERValue = 0.0;
            // Each result field is cleared before any section runs. A save that later throws on a
            // bad number has therefore already zeroed the results in reNormal, and this matters
            // most in batch mode, where reNormal is the existing record.
            reNormal.TERRating = 0.0;
            reNormal.DERValue = 0.0;
            reNormal.DERrating = 0.0;
            reNormal.EIValue = 0.0;
            reNormal.EIRating = 0;
            reNormal.EIBand = string.Empty;
            reNormal.SAPValue = 0.0;
            reNormal.SAPrating = 0;
            reNormal.SAPBand = string.Empty;
            reNormal.CO2Emissions = 0.0;
            reNormal.PrimaryEnergy = 0.0;
            reNormal.PrimaryEnergyM2 = 0.0;
            reNormal.EnergyCost = 0.0;
            // When a new result field is added to the record, clear it in this block as well.
            // Otherwise a batch save, which reuses reNormal, would leave the old figure beside
            // changed inputs.
            reNormal.RHISpaceHeating = 0.0;
            reNormal.RHIWaterHeating = 0.0;

            // RPD
            if (fModeNormal)
            {
                // The lookup matches on the English text of the selection, so the displayed text
                // must equal a stored EnglishText value exactly.
                strSQLFilter = "EnglishText = " + objLocalSqlInterface.sqlText(this.RPD.Text);

                // The bool returned by sqlFindField is the only thing that can make SaveData
                // return false. For example, a selection whose text has no ED_RPD row leaves
                // objValue null, skips the conversion and clears fOk, while the rest of the save
                // still runs.
                if (objLocalSqlInterface.sqlFindField("ED_RPD", "Code", ref objValue, strSQLFilter))
                {
                    // objValue is filled by the lookup only on success. It is converted here and
                    // nowhere else, so a failed lookup leaves intRPDCode at 0.
                    intRPDCode = Convert.ToInt32(objValue);
                }
                else
                {
                    // A missing code does not stop the save. RPD is stored as 0 and the failure is
                    // reported through the return value.
                    fOk = false;
                }

                // The addenda array is read from index 1 upward, so it must have at least ten
                // usable slots past index 0.
                intAddendaCode = SaveAddenda();

                // General
                reNormal.SAPversion = SAP2009Calculations.SAP_VERSION;
                // Both stamps come from code rather than from the form. Every normal save rewrites
                // them with the values current in this program instead of keeping those of the
                // loaded record.
                reNormal.SAPSystem = SAP2005General.GetSapSystem();
                // A fixed competency text is written on every normal save, whatever was stored
                // before.
                reNormal.Competency = "Qualified DEA";
                // The survey date is read from the control's Value rather than parsed from text,
                // so this field cannot raise a conversion error.
                reNormal.SurveyDate = this.SurveyDate.Value;
                // RPD is saved as a looked-up code, but the transaction type and most selections
                // below are saved as their displayed text. Changing the wording of a list entry
                // therefore changes what is stored.
                reNormal.TransactionType = this.TransactionType.Text;
                // The three region check boxes are stored independently. This method does not
                // check them against each other or against the region text.
                reNormal.WelshEPC = this.WelshEPC.Checked;
                reNormal.ScotlandCR = this.ScotlandCR.Checked;
                reNormal.ScotlandER = this.ScotlandER.Checked;
                // Receives 0 when the description lookup failed. The caller can tell this case
                // apart from a real code only by the false return value.
                reNormal.RPD = intRPDCode;
                // Each AddendaN takes intAddendaCode[N], so Addenda3, for example, comes from
                // index 3. Reordering the array returned by SaveAddenda changes which addendum
                // lands in which field.
                reNormal.Addenda1 = intAddendaCode[1];
                reNormal.Addenda2 = intAddendaCode[2];
                reNormal.Addenda3 = intAddendaCode[3];
                reNormal.Addenda4 = intAddendaCode[4];
                reNormal.Addenda5 = intAddendaCode[5];
                reNormal.Addenda6 = intAddendaCode[6];
                reNormal.Addenda7 = intAddendaCode[7];
                reNormal.Addenda8 = intAddendaCode[8];
                reNormal.Addenda9 = intAddendaCode[9];
                // The tenth addendum is read through a named index rather than a literal, so that
                // index must stay inside the array SaveAddenda returns.
                reNormal.Addenda10 = intAddendaCode[intDimensionsExtension2Index];
            }

            // Property
            if (fModeNormal)
            {
                // Property fields are written only in normal mode. No batch mode updates region,
                // dwelling type, ventilation, terrain or the room counts.
                reNormal.Region = this.RegionTextBox.Text;
                reNormal.Region2 = this.Region2.Text;
                reNormal.DwellingType1 = this.DwellingType1.Text;
                reNormal.DwellingType2 = this.DwellingType2.Text;
                reNormal.DwellingType3 = this.DwellingType3.Text;
                reNormal.VentilationType = this.VentilationType.Text;
                // Terrain and ventilation are copied as text with no check against any list, so
                // whatever the control shows is saved unchanged.
                reNormal.TerrainType = this.TerrainType.Text;
                // Convert.ToInt16 throws FormatException on empty or non-numeric text and
                // OverflowException outside -32768 to 32767. Any such entry aborts the whole save
                // part-way, with earlier fields already written into reNormal.
                reNormal.NoOfRooms = Convert.ToInt16(this.NoOfRooms.Text); ;
                // Parsed with Convert.ToInt32 rather than ToInt16, so it accepts a wider range
                // than NoOfRooms. Nothing here compares the two counts, and both are saved as
                // entered.
                reNormal.NoOfHeatedRooms = Convert.ToInt32(this.NoOfHeatedRooms.Text);
            }

            // Main
            if (fModeNormal)
            {
                // The main building's age band and storey count belong to no batch mode, so a
                // batch save keeps their stored values.
                reNormal.AgeBandMain = this.AgeBandMain.Text;
                // Parsed as a 16-bit integer. For example, "2" is stored as 2, while "2.5" or a
                // blank box throws and stops the save.
                reNormal.NoOfStoreys = Convert.ToInt16(this.NoOfStoreys.Text);
            }

            // A Walls batch changes only the insulation and evidence fields. The construction, the
            // alternative wall location and the alternative wall area stay as they were saved,
            // because those lines are guarded by fModeNormal.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.Walls)
            {
                // The inner guards repeat fModeNormal, so a Walls batch writes only four fields:
                // main insulation, main evidence, alternative insulation and alternative evidence.
                if (fModeNormal)
                {
                    reNormal.WallConstructionMain = this.WallConstructionMain.Text;
                }
                reNormal.WallInsulationMain = this.WallInsulationMain.Text;
                reNormal.WallInsulationEvidenceMain = this.WallInsulationEvidenceMain.Text;
                if (fModeNormal)
                {
                    // Leaving these two out of a Walls batch means the batch changes how the saved
                    // alternative wall is insulated, without changing its location or what it is
                    // built of.
                    reNormal.WallLocationAlt = this.WallLocationAlt.Text;
                    reNormal.WallConstructionAlt = this.WallConstructionAlt.Text;
                }
                reNormal.WallInsulationAlt = this.WallInsulationAlt.Text;
                reNormal.WallInsulationEvidenceAlt = this.WallInsulationEvidenceAlt.Text;
                if (fModeNormal)
                {
                    // Because this parse sits inside the fModeNormal guard, a Walls batch never
                    // reads WallAreaAlt. A blank or non-numeric area box therefore cannot abort
                    // that batch.
                    reNormal.WallAreaAlt = Convert.ToDouble(this.WallAreaAlt.Text);
                }
            }

            // A GroundFloor batch writes the whole ground floor group, including the first floor
            // type.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.GroundFloor)
            {
                // None of these five fields is parsed; each is copied as text. A GroundFloor batch
                // therefore cannot fail on conversion in this method.
                reNormal.GroundFloorType = this.GroundFloorType.Text;
                reNormal.GroundFloorConstruction = this.GroundFloorConstruction.Text;
                reNormal.GroundFloorInsulation = this.GroundFloorInsulation.Text;
                reNormal.GroundFloorInsulationEvidence = this.GroundFloorInsulationEvidence.Text;
                reNormal.FirstFloorType = this.FirstFloorType.Text;
            }

            // A Roof batch writes only the insulation fields of the main roof. The construction
            // and roof access keep their saved values.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.Roof)
            {
                // This inner guard keeps the normal-only rule inside the roof group. A new roof
                // field placed outside it becomes part of every Roof batch.
                if (fModeNormal)
                {
                    reNormal.RoofConstructionMain = this.RoofConstructionMain.Text;
                    // Roof access comes from a check box, so it is stored as a boolean rather than
                    // as text.
                    reNormal.RoofAccessMain = this.RoofAccessMain.Checked;
                }
                // Type, extra flag, thickness and evidence are copied without conversion. The
                // thickness is kept as text, so a Roof batch cannot fail on a badly formed
                // thickness.
                reNormal.RoofInsulationTypeMain = this.RoofInsulationTypeMain.Text;
                reNormal.RoofInsulationExtraMain = this.RoofInsulationExtraMain.Checked;
                reNormal.RoofInsulationThicknessMain = this.RoofInsulationThicknessMain.Text;
                reNormal.RoofInsulationEvidenceMain = this.RoofInsulationEvidenceMain.Text;
            }

            // The roof age band and the rooms-in-roof fields belong to no batch mode, so only a
            // normal save changes them.
            if (fModeNormal)
            {
                reNormal.AgeBandRoof = this.AgeBandRoof.Text;
                reNormal.RoomsInRoofInsulationTypeMain = this.RoomsInRoofInsulationTypeMain.Text;
                reNormal.RoomsInRoofInsulationThicknessMain = this.RoomsInRoofInsulationThicknessMain.Text;
                reNormal.RoomsInRoofWallInsulationThicknessMain = this.RoomsInRoofWallInsulationThicknessMain.Text;
                reNormal.RoomsInRoofInsulationEvidenceMain = this.RoomsInRoofInsulationEvidenceMain.Text;
            }

            // Extensions
            if (fModeNormal)
            {
                // Extension 1
                reNormal.AgeBandExtension = this.AgeBandExtension.Text;
                // Every extension's numeric boxes are parsed even when the extension is unused, so
                // each box must hold a number, for example "0", and not be left blank.
                reNormal.NoOfStoreysExtension = Convert.ToInt16(this.NoOfStoreysExtension.Text);
                // Extension 1 fields carry the plain Extension suffix, and later extensions add 2,
                // 3 and 4. The four blocks list the same fields in the same order, so a field
                // added to one extension block should be added to the other three as well.
                reNormal.WallConstructionExtension = this.WallConstructionExtension.Text;
                reNormal.WallInsulationExtension = this.WallInsulationExtension.Text;
                reNormal.WallInsulationEvidenceExtension = this.WallInsulationEvidenceExtension.Text;
                reNormal.GroundFloorTypeExtension = this.GroundFloorTypeExtension.Text;
                reNormal.GroundFloorConstructionExtension = this.GroundFloorConstructionExtension.Text;
                reNormal.GroundFloorInsulationExtension = this.GroundFloorInsulationExtension.Text;
                reNormal.GroundFloorInsulationEvidenceExtension = this.GroundFloorInsulationEvidenceExtension.Text;
                reNormal.RoofConstructionExtension = this.RoofConstructionExtension.Text;
                reNormal.RoofAccessExtension = this.RoofAccessExtension.Checked;
                reNormal.RoofInsulationTypeExtension = this.RoofInsulationTypeExtension.Text;
                reNormal.RoofInsulationExtraExtension = this.RoofInsulationExtraExtension.Checked;
                reNormal.RoofInsulationThicknessExtension = this.RoofInsulationThicknessExtension.Text;
                reNormal.RoofInsulationEvidenceExtension = this.RoofInsulationEvidenceExtension.Text;
                reNormal.AgeBandRoofExtension = this.AgeBandRoofExtension.Text;
                reNormal.RoomsInRoofInsulationTypeExtension = this.RoomsInRoofInsulationTypeExtension.Text;
                reNormal.RoomsInRoofInsulationThicknessExtension = this.RoomsInRoofInsulationThicknessExtension.Text;
                reNormal.RoomsInRoofWallInsulationThicknessExtension = this.RoomsInRoofWallInsulationThicknessExtension.Text;
                reNormal.RoomsInRoofInsulationEvidenceExtension = this.RoomsInRoofInsulationEvidenceExtension.Text;
            }

            // Extension 2 is written only in normal mode, like every extension block. No batch
            // mode changes extension walls, floors or roofs, not even a Walls, GroundFloor or Roof
            // batch.
            if (fModeNormal)
            {
                // Extension 2
                reNormal.AgeBandExtension2 = this.AgeBandExtension2.Text;
                reNormal.NoOfStoreysExtension2 = Convert.ToInt16(this.NoOfStoreysExtension2.Text);
                reNormal.WallConstructionExtension2 = this.WallConstructionExtension2.Text;
                reNormal.WallInsulationExtension2 = this.WallInsulationExtension2.Text;
                reNormal.WallInsulationEvidenceExtension2 = this.WallInsulationEvidenceExtension2.Text;
                reNormal.GroundFloorTypeExtension2 = this.GroundFloorTypeExtension2.Text;
                reNormal.GroundFloorConstructionExtension2 = this.GroundFloorConstructionExtension2.Text;
                reNormal.GroundFloorInsulationExtension2 = this.GroundFloorInsulationExtension2.Text;
                reNormal.GroundFloorInsulationEvidenceExtension2 = this.GroundFloorInsulationEvidenceExtension2.Text;
                reNormal.RoofConstructionExtension2 = this.RoofConstructionExtension2.Text;
                reNormal.RoofAccessExtension2 = this.RoofAccessExtension2.Checked;
                reNormal.RoofInsulationTypeExtension2 = this.RoofInsulationTypeExtension2.Text;
                reNormal.RoofInsulationExtraExtension2 = this.RoofInsulationExtraExtension2.Checked;
                reNormal.RoofInsulationThicknessExtension2 = this.RoofInsulationThicknessExtension2.Text;
                reNormal.RoofInsulationEvidenceExtension2 = this.RoofInsulationEvidenceExtension2.Text;
                reNormal.AgeBandRoofExtension2 = this.AgeBandRoofExtension2.Text;
                reNormal.RoomsInRoofInsulationTypeExtension2 = this.RoomsInRoofInsulationTypeExtension2.Text;
                reNormal.RoomsInRoofInsulationThicknessExtension2 = this.RoomsInRoofInsulationThicknessExtension2.Text;
                reNormal.RoomsInRoofWallInsulationThicknessExtension2 = this.RoomsInRoofWallInsulationThicknessExtension2.Text;
                reNormal.RoomsInRoofInsulationEvidenceExtension2 = this.RoomsInRoofInsulationEvidenceExtension2.Text;
            }

            // Extension 3 follows the Extension 2 layout field for field, with the suffix 3.
            if (fModeNormal)
            {
                // Extension 3
                reNormal.AgeBandExtension3 = this.AgeBandExtension3.Text;
                reNormal.NoOfStoreysExtension3 = Convert.ToInt16(this.NoOfStoreysExtension3.Text);
                reNormal.WallConstructionExtension3 = this.WallConstructionExtension3.Text;
                reNormal.WallInsulationExtension3 = this.WallInsulationExtension3.Text;
                reNormal.WallInsulationEvidenceExtension3 = this.WallInsulationEvidenceExtension3.Text;
                reNormal.GroundFloorTypeExtension3 = this.GroundFloorTypeExtension3.Text;
                reNormal.GroundFloorConstructionExtension3 = this.GroundFloorConstructionExtension3.Text;
                reNormal.GroundFloorInsulationExtension3 = this.GroundFloorInsulationExtension3.Text;
                reNormal.GroundFloorInsulationEvidenceExtension3 = this.GroundFloorInsulationEvidenceExtension3.Text;
                reNormal.RoofConstructionExtension3 = this.RoofConstructionExtension3.Text;
                reNormal.RoofAccessExtension3 = this.RoofAccessExtension3.Checked;
                reNormal.RoofInsulationTypeExtension3 = this.RoofInsulationTypeExtension3.Text;
                reNormal.RoofInsulationExtraExtension3 = this.RoofInsulationExtraExtension3.Checked;
                reNormal.RoofInsulationThicknessExtension3 = this.RoofInsulationThicknessExtension3.Text;
                reNormal.RoofInsulationEvidenceExtension3 = this.RoofInsulationEvidenceExtension3.Text;
                reNormal.AgeBandRoofExtension3 = this.AgeBandRoofExtension3.Text;
                reNormal.RoomsInRoofInsulationTypeExtension3 = this.RoomsInRoofInsulationTypeExtension3.Text;
                reNormal.RoomsInRoofInsulationThicknessExtension3 = this.RoomsInRoofInsulationThicknessExtension3.Text;
                reNormal.RoomsInRoofWallInsulationThicknessExtension3 = this.RoomsInRoofWallInsulationThicknessExtension3.Text;
                reNormal.RoomsInRoofInsulationEvidenceExtension3 = this.RoomsInRoofInsulationEvidenceExtension3.Text;
            }

            // Extension 4 is the last extension block; this method writes no fifth extension.
            if (fModeNormal)
            {
                // Extension 4
                reNormal.AgeBandExtension4 = this.AgeBandExtension4.Text;
                reNormal.NoOfStoreysExtension4 = Convert.ToInt16(this.NoOfStoreysExtension4.Text);
                reNormal.WallConstructionExtension4 = this.WallConstructionExtension4.Text;
                reNormal.WallInsulationExtension4 = this.WallInsulationExtension4.Text;
                reNormal.WallInsulationEvidenceExtension4 = this.WallInsulationEvidenceExtension4.Text;
                reNormal.GroundFloorTypeExtension4 = this.GroundFloorTypeExtension4.Text;
                reNormal.GroundFloorConstructionExtension4 = this.GroundFloorConstructionExtension4.Text;
                reNormal.GroundFloorInsulationExtension4 = this.GroundFloorInsulationExtension4.Text;
                reNormal.GroundFloorInsulationEvidenceExtension4 = this.GroundFloorInsulationEvidenceExtension4.Text;
                reNormal.RoofConstructionExtension4 = this.RoofConstructionExtension4.Text;
                reNormal.RoofAccessExtension4 = this.RoofAccessExtension4.Checked;
                reNormal.RoofInsulationTypeExtension4 = this.RoofInsulationTypeExtension4.Text;
                reNormal.RoofInsulationExtraExtension4 = this.RoofInsulationExtraExtension4.Checked;
                reNormal.RoofInsulationThicknessExtension4 = this.RoofInsulationThicknessExtension4.Text;
                reNormal.RoofInsulationEvidenceExtension4 = this.RoofInsulationEvidenceExtension4.Text;
                reNormal.AgeBandRoofExtension4 = this.AgeBandRoofExtension4.Text;
                reNormal.RoomsInRoofInsulationTypeExtension4 = this.RoomsInRoofInsulationTypeExtension4.Text;
                reNormal.RoomsInRoofInsulationThicknessExtension4 = this.RoomsInRoofInsulationThicknessExtension4.Text;
                reNormal.RoomsInRoofWallInsulationThicknessExtension4 = this.RoomsInRoofWallInsulationThicknessExtension4.Text;
                reNormal.RoomsInRoofInsulationEvidenceExtension4 = this.RoomsInRoofInsulationEvidenceExtension4.Text;
            }

            // Windows
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.Windows)
            {
                // The main window area is stored as text, while the twelve numbered window areas
                // below are parsed as doubles.
                reNormal.WindowAreaMain = this.WindowAreaMain.Text;
                reNormal.DoubleGlazingMultipleMain = this.DoubleGlazingMultipleMain.Checked;
                // The glazing percentage is stored as a 16-bit integer, so a value with a
                // fraction, such as "50.5", throws rather than rounding.
                reNormal.DoubleGlazingPercentageMain = Convert.ToInt16(this.DoubleGlazingPercentageMain.Text);
                reNormal.DoubleGlazingTypeMain = this.DoubleGlazingTypeMain.Text;
                reNormal.DoubleGlazingInstalledMain = this.DoubleGlazingInstalledMain.Text;
                // A Windows batch writes all twelve slots in full, just as a normal save does. The
                // batch replaces every slot, including slots left empty on the form.
                reNormal.WindowLocation1 = this.WindowLocation1.Text;
                reNormal.WindowLocation2 = this.WindowLocation2.Text;
                reNormal.WindowLocation3 = this.WindowLocation3.Text;
                reNormal.WindowLocation4 = this.WindowLocation4.Text;
                reNormal.WindowLocation5 = this.WindowLocation5.Text;
                reNormal.WindowLocation6 = this.WindowLocation6.Text;
                reNormal.WindowLocation7 = this.WindowLocation7.Text;
                reNormal.WindowLocation8 = this.WindowLocation8.Text;
                reNormal.WindowLocation9 = this.WindowLocation9.Text;
                reNormal.WindowLocation10 = this.WindowLocation10.Text;
                reNormal.WindowLocation11 = this.WindowLocation11.Text;
                reNormal.WindowLocation12 = this.WindowLocation12.Text;
                reNormal.WindowType1 = this.WindowType1.Text;
                reNormal.WindowType2 = this.WindowType2.Text;
                reNormal.WindowType3 = this.WindowType3.Text;
                reNormal.WindowType4 = this.WindowType4.Text;
                reNormal.WindowType5 = this.WindowType5.Text;
                reNormal.WindowType6 = this.WindowType6.Text;
                reNormal.WindowType7 = this.WindowType7.Text;
                reNormal.WindowType8 = this.WindowType8.Text;
                reNormal.WindowType9 = this.WindowType9.Text;
                reNormal.WindowType10 = this.WindowType10.Text;
                reNormal.WindowType11 = this.WindowType11.Text;
                reNormal.WindowType12 = this.WindowType12.Text;
                // WindowAreaN, WindowTypeN, WindowLocationN and RooflightN with the same N
                // describe one window. Keep the twelve groups aligned when adding or removing
                // slots.
                reNormal.WindowArea1 = Convert.ToDouble(this.WindowArea1.Text);
                // All twelve areas are parsed in both normal and Windows batch saves. A blank area
                // box in any unused slot throws and aborts a Windows batch part-way; entering 0
                // avoids this.
                reNormal.WindowArea2 = Convert.ToDouble(this.WindowArea2.Text);
                reNormal.WindowArea3 = Convert.ToDouble(this.WindowArea3.Text);
                reNormal.WindowArea4 = Convert.ToDouble(this.WindowArea4.Text);
                reNormal.WindowArea5 = Convert.ToDouble(this.WindowArea5.Text);
                reNormal.WindowArea6 = Convert.ToDouble(this.WindowArea6.Text);
                reNormal.WindowArea7 = Convert.ToDouble(this.WindowArea7.Text);
                reNormal.WindowArea8 = Convert.ToDouble(this.WindowArea8.Text);
                reNormal.WindowArea9 = Convert.ToDouble(this.WindowArea9.Text);
                reNormal.WindowArea10 = Convert.ToDouble(this.WindowArea10.Text);
                reNormal.WindowArea11 = Convert.ToDouble(this.WindowArea11.Text);
                reNormal.WindowArea12 = Convert.ToDouble(this.WindowArea12.Text);
                // The rooflight flags come from check boxes, one per slot, and cannot fail. They
                // are written only if every area above parsed.
                reNormal.Rooflight1 = this.Rooflight1.Checked;
                reNormal.Rooflight2 = this.Rooflight2.Checked;
                reNormal.Rooflight3 = this.Rooflight3.Checked;
                reNormal.Rooflight4 = this.Rooflight4.Checked;
                reNormal.Rooflight5 = this.Rooflight5.Checked;
                reNormal.Rooflight6 = this.Rooflight6.Checked;
                reNormal.Rooflight7 = this.Rooflight7.Checked;
                reNormal.Rooflight8 = this.Rooflight8.Checked;
                reNormal.Rooflight9 = this.Rooflight9.Checked;
                reNormal.Rooflight10 = this.Rooflight10.Checked;
                reNormal.Rooflight11 = this.Rooflight11.Checked;
                reNormal.Rooflight12 = this.Rooflight12.Checked;
            }

            // Floors Dimensions
            if (fModeNormal)
            {
                // Main
                reNormal.DimensionType = this.DimensionType.Text;
                // Floor entries run from ground to seventh, plus the roof floor area. Every box is
                // parsed whatever the storey count, so unused floors need a numeric value.
                reNormal.GroundFloorArea = Convert.ToDouble(this.GroundFloorArea.Text);
                reNormal.GroundFloorHeight = Convert.ToDouble(this.GroundFloorHeight.Text);
                reNormal.GroundFloorPerimeter = Convert.ToDouble(this.GroundFloorPerimeter.Text);
                reNormal.FirstFloorArea = Convert.ToDouble(this.FirstFloorArea.Text);
                reNormal.FirstFloorHeight = Convert.ToDouble(this.FirstFloorHeight.Text);
                reNormal.FirstFloorPerimeter = Convert.ToDouble(this.FirstFloorPerimeter.Text);
                reNormal.SecondFloorArea = Convert.ToDouble(this.SecondFloorArea.Text);
                reNormal.SecondFloorHeight = Convert.ToDouble(this.SecondFloorHeight.Text);
                reNormal.SecondFloorPerimeter = Convert.ToDouble(this.SecondFloorPerimeter.Text);
                reNormal.ThirdFloorArea = Convert.ToDouble(this.ThirdFloorArea.Text);
                reNormal.ThirdFloorHeight = Convert.ToDouble(this.ThirdFloorHeight.Text);
                reNormal.ThirdFloorPerimeter = Convert.ToDouble(this.ThirdFloorPerimeter.Text);
                reNormal.FourthFloorArea = Convert.ToDouble(this.FourthFloorArea.Text);
                reNormal.FourthFloorHeight = Convert.ToDouble(this.FourthFloorHeight.Text);
                reNormal.FourthFloorPerimeter = Convert.ToDouble(this.FourthFloorPerimeter.Text);
                reNormal.FifthFloorArea = Convert.ToDouble(this.FifthFloorArea.Text);
                reNormal.FifthFloorHeight = Convert.ToDouble(this.FifthFloorHeight.Text);
                reNormal.FifthFloorPerimeter = Convert.ToDouble(this.FifthFloorPerimeter.Text);
                reNormal.SixthFloorArea = Convert.ToDouble(this.SixthFloorArea.Text);
                reNormal.SixthFloorHeight = Convert.ToDouble(this.SixthFloorHeight.Text);
                reNormal.SixthFloorPerimeter = Convert.ToDouble(this.SixthFloorPerimeter.Text);
                reNormal.SeventhFloorArea = Convert.ToDouble(this.SeventhFloorArea.Text);
                reNormal.SeventhFloorHeight = Convert.ToDouble(this.SeventhFloorHeight.Text);
                reNormal.SeventhFloorPerimeter = Convert.ToDouble(this.SeventhFloorPerimeter.Text);
                // The roof floor has only an area entry, with no height or perimeter.
                reNormal.RoofFloorArea = Convert.ToDouble(this.RoofFloorArea.Text);
            }

            // Floors Dimensions
            if (fModeNormal)
            {
                // Ext 1
                reNormal.GroundFloorAreaExtension = Convert.ToDouble(this.GroundFloorAreaExtension.Text);
                // Extension 1 dimensions use the plain Extension suffix, matching the Extension 1
                // construction fields. Eight floors with three values each, plus the roof area,
                // give 25 parsed values, and the same 25 follow for extensions 2 to 4.
                reNormal.GroundFloorHeightExtension = Convert.ToDouble(this.GroundFloorHeightExtension.Text);
                reNormal.GroundFloorPerimeterExtension = Convert.ToDouble(this.GroundFloorPerimeterExtension.Text);
                reNormal.FirstFloorAreaExtension = Convert.ToDouble(this.FirstFloorAreaExtension.Text);
                reNormal.FirstFloorHeightExtension = Convert.ToDouble(this.FirstFloorHeightExtension.Text);
                reNormal.FirstFloorPerimeterExtension = Convert.ToDouble(this.FirstFloorPerimeterExtension.Text);
                reNormal.SecondFloorAreaExtension = Convert.ToDouble(this.SecondFloorAreaExtension.Text);
                reNormal.SecondFloorHeightExtension = Convert.ToDouble(this.SecondFloorHeightExtension.Text);
                reNormal.SecondFloorPerimeterExtension = Convert.ToDouble(this.SecondFloorPerimeterExtension.Text);
                reNormal.ThirdFloorAreaExtension = Convert.ToDouble(this.ThirdFloorAreaExtension.Text);
                reNormal.ThirdFloorHeightExtension = Convert.ToDouble(this.ThirdFloorHeightExtension.Text);
                reNormal.ThirdFloorPerimeterExtension = Convert.ToDouble(this.ThirdFloorPerimeterExtension.Text);
                reNormal.FourthFloorAreaExtension = Convert.ToDouble(this.FourthFloorAreaExtension.Text);
                reNormal.FourthFloorHeightExtension = Convert.ToDouble(this.FourthFloorHeightExtension.Text);
                reNormal.FourthFloorPerimeterExtension = Convert.ToDouble(this.FourthFloorPerimeterExtension.Text);
                reNormal.FifthFloorAreaExtension = Convert.ToDouble(this.FifthFloorAreaExtension.Text);
                reNormal.FifthFloorHeightExtension = Convert.ToDouble(this.FifthFloorHeightExtension.Text);
                reNormal.FifthFloorPerimeterExtension = Convert.ToDouble(this.FifthFloorPerimeterExtension.Text);
                reNormal.SixthFloorAreaExtension = Convert.ToDouble(this.SixthFloorAreaExtension.Text);
                reNormal.SixthFloorHeightExtension = Convert.ToDouble(this.SixthFloorHeightExtension.Text);
                reNormal.SixthFloorPerimeterExtension = Convert.ToDouble(this.SixthFloorPerimeterExtension.Text);
                reNormal.SeventhFloorAreaExtension = Convert.ToDouble(this.SeventhFloorAreaExtension.Text);
                reNormal.SeventhFloorHeightExtension = Convert.ToDouble(this.SeventhFloorHeightExtension.Text);
                reNormal.SeventhFloorPerimeterExtension = Convert.ToDouble(this.SeventhFloorPerimeterExtension.Text);
                reNormal.RoofFloorAreaExtension = Convert.ToDouble(this.RoofFloorAreaExtension.Text);
            }

            // Extension 2 dimensions, normal mode only. They are parsed even when no second
            // extension exists, so all 25 boxes need a number.
            if (fModeNormal)
            {
                // Ext 2
                reNormal.GroundFloorAreaExtension2 = Convert.ToDouble(this.GroundFloorAreaExtension2.Text);
                reNormal.GroundFloorHeightExtension2 = Convert.ToDouble(this.GroundFloorHeightExtension2.Text);
                reNormal.GroundFloorPerimeterExtension2 = Convert.ToDouble(this.GroundFloorPerimeterExtension2.Text);
                reNormal.FirstFloorAreaExtension2 = Convert.ToDouble(this.FirstFloorAreaExtension2.Text);
                reNormal.FirstFloorHeightExtension2 = Convert.ToDouble(this.FirstFloorHeightExtension2.Text);
                reNormal.FirstFloorPerimeterExtension2 = Convert.ToDouble(this.FirstFloorPerimeterExtension2.Text);
                reNormal.SecondFloorAreaExtension2 = Convert.ToDouble(this.SecondFloorAreaExtension2.Text);
                reNormal.SecondFloorHeightExtension2 = Convert.ToDouble(this.SecondFloorHeightExtension2.Text);
                reNormal.SecondFloorPerimeterExtension2 = Convert.ToDouble(this.SecondFloorPerimeterExtension2.Text);
                reNormal.ThirdFloorAreaExtension2 = Convert.ToDouble(this.ThirdFloorAreaExtension2.Text);
                reNormal.ThirdFloorHeightExtension2 = Convert.ToDouble(this.ThirdFloorHeightExtension2.Text);
                reNormal.ThirdFloorPerimeterExtension2 = Convert.ToDouble(this.ThirdFloorPerimeterExtension2.Text);
                reNormal.FourthFloorAreaExtension2 = Convert.ToDouble(this.FourthFloorAreaExtension2.Text);
                reNormal.FourthFloorHeightExtension2 = Convert.ToDouble(this.FourthFloorHeightExtension2.Text);
                reNormal.FourthFloorPerimeterExtension2 = Convert.ToDouble(this.FourthFloorPerimeterExtension2.Text);
                reNormal.FifthFloorAreaExtension2 = Convert.ToDouble(this.FifthFloorAreaExtension2.Text);
                reNormal.FifthFloorHeightExtension2 = Convert.ToDouble(this.FifthFloorHeightExtension2.Text);
                reNormal.FifthFloorPerimeterExtension2 = Convert.ToDouble(this.FifthFloorPerimeterExtension2.Text);
                reNormal.SixthFloorAreaExtension2 = Convert.ToDouble(this.SixthFloorAreaExtension2.Text);
                reNormal.SixthFloorHeightExtension2 = Convert.ToDouble(this.SixthFloorHeightExtension2.Text);
                reNormal.SixthFloorPerimeterExtension2 = Convert.ToDouble(this.SixthFloorPerimeterExtension2.Text);
                reNormal.SeventhFloorAreaExtension2 = Convert.ToDouble(this.SeventhFloorAreaExtension2.Text);
                reNormal.SeventhFloorHeightExtension2 = Convert.ToDouble(this.SeventhFloorHeightExtension2.Text);
                reNormal.SeventhFloorPerimeterExtension2 = Convert.ToDouble(this.SeventhFloorPerimeterExtension2.Text);
                reNormal.RoofFloorAreaExtension2 = Convert.ToDouble(this.RoofFloorAreaExtension2.Text);
            }

            // Extension 3 dimensions, with the same 25 parsed values.
            if (fModeNormal)
            {
                // Ext 3
                reNormal.GroundFloorAreaExtension3 = Convert.ToDouble(this.GroundFloorAreaExtension3.Text);
                reNormal.GroundFloorHeightExtension3 = Convert.ToDouble(this.GroundFloorHeightExtension3.Text);
                reNormal.GroundFloorPerimeterExtension3 = Convert.ToDouble(this.GroundFloorPerimeterExtension3.Text);
                reNormal.FirstFloorAreaExtension3 = Convert.ToDouble(this.FirstFloorAreaExtension3.Text);
                reNormal.FirstFloorHeightExtension3 = Convert.ToDouble(this.FirstFloorHeightExtension3.Text);
                reNormal.FirstFloorPerimeterExtension3 = Convert.ToDouble(this.FirstFloorPerimeterExtension3.Text);
                reNormal.SecondFloorAreaExtension3 = Convert.ToDouble(this.SecondFloorAreaExtension3.Text);
                reNormal.SecondFloorHeightExtension3 = Convert.ToDouble(this.SecondFloorHeightExtension3.Text);
                reNormal.SecondFloorPerimeterExtension3 = Convert.ToDouble(this.SecondFloorPerimeterExtension3.Text);
                reNormal.ThirdFloorAreaExtension3 = Convert.ToDouble(this.ThirdFloorAreaExtension3.Text);
                reNormal.ThirdFloorHeightExtension3 = Convert.ToDouble(this.ThirdFloorHeightExtension3.Text);
                reNormal.ThirdFloorPerimeterExtension3 = Convert.ToDouble(this.ThirdFloorPerimeterExtension3.Text);
                reNormal.FourthFloorAreaExtension3 = Convert.ToDouble(this.FourthFloorAreaExtension3.Text);
                reNormal.FourthFloorHeightExtension3 = Convert.ToDouble(this.FourthFloorHeightExtension3.Text);
                reNormal.FourthFloorPerimeterExtension3 = Convert.ToDouble(this.FourthFloorPerimeterExtension3.Text);
                reNormal.FifthFloorAreaExtension3 = Convert.ToDouble(this.FifthFloorAreaExtension3.Text);
                reNormal.FifthFloorHeightExtension3 = Convert.ToDouble(this.FifthFloorHeightExtension3.Text);
                reNormal.FifthFloorPerimeterExtension3 = Convert.ToDouble(this.FifthFloorPerimeterExtension3.Text);
                reNormal.SixthFloorAreaExtension3 = Convert.ToDouble(this.SixthFloorAreaExtension3.Text);
                reNormal.SixthFloorHeightExtension3 = Convert.ToDouble(this.SixthFloorHeightExtension3.Text);
                reNormal.SixthFloorPerimeterExtension3 = Convert.ToDouble(this.SixthFloorPerimeterExtension3.Text);
                reNormal.SeventhFloorAreaExtension3 = Convert.ToDouble(this.SeventhFloorAreaExtension3.Text);
                reNormal.SeventhFloorHeightExtension3 = Convert.ToDouble(this.SeventhFloorHeightExtension3.Text);
                reNormal.SeventhFloorPerimeterExtension3 = Convert.ToDouble(this.SeventhFloorPerimeterExtension3.Text);
                reNormal.RoofFloorAreaExtension3 = Convert.ToDouble(this.RoofFloorAreaExtension3.Text);
            }

            // Extension 4 dimensions. With the main building and the three other extensions this
            // makes 5 × 25 = 125 parsed floor values on every normal save, and any one of them can
            // abort it.
            if (fModeNormal)
            {
                // Ext 4
                reNormal.GroundFloorAreaExtension4 = Convert.ToDouble(this.GroundFloorAreaExtension4.Text);
                reNormal.GroundFloorHeightExtension4 = Convert.ToDouble(this.GroundFloorHeightExtension4.Text);
                reNormal.GroundFloorPerimeterExtension4 = Convert.ToDouble(this.GroundFloorPerimeterExtension4.Text);
                reNormal.FirstFloorAreaExtension4 = Convert.ToDouble(this.FirstFloorAreaExtension4.Text);
                reNormal.FirstFloorHeightExtension4 = Convert.ToDouble(this.FirstFloorHeightExtension4.Text);
                reNormal.FirstFloorPerimeterExtension4 = Convert.ToDouble(this.FirstFloorPerimeterExtension4.Text);
                reNormal.SecondFloorAreaExtension4 = Convert.ToDouble(this.SecondFloorAreaExtension4.Text);
                reNormal.SecondFloorHeightExtension4 = Convert.ToDouble(this.SecondFloorHeightExtension4.Text);
                reNormal.SecondFloorPerimeterExtension4 = Convert.ToDouble(this.SecondFloorPerimeterExtension4.Text);
                reNormal.ThirdFloorAreaExtension4 = Convert.ToDouble(this.ThirdFloorAreaExtension4.Text);
                reNormal.ThirdFloorHeightExtension4 = Convert.ToDouble(this.ThirdFloorHeightExtension4.Text);
                reNormal.ThirdFloorPerimeterExtension4 = Convert.ToDouble(this.ThirdFloorPerimeterExtension4.Text);
                reNormal.FourthFloorAreaExtension4 = Convert.ToDouble(this.FourthFloorAreaExtension4.Text);
                reNormal.FourthFloorHeightExtension4 = Convert.ToDouble(this.FourthFloorHeightExtension4.Text);
                reNormal.FourthFloorPerimeterExtension4 = Convert.ToDouble(this.FourthFloorPerimeterExtension4.Text);
                reNormal.FifthFloorAreaExtension4 = Convert.ToDouble(this.FifthFloorAreaExtension4.Text);
                reNormal.FifthFloorHeightExtension4 = Convert.ToDouble(this.FifthFloorHeightExtension4.Text);
                reNormal.FifthFloorPerimeterExtension4 = Convert.ToDouble(this.FifthFloorPerimeterExtension4.Text);
                reNormal.SixthFloorAreaExtension4 = Convert.ToDouble(this.SixthFloorAreaExtension4.Text);
                reNormal.SixthFloorHeightExtension4 = Convert.ToDouble(this.SixthFloorHeightExtension4.Text);
                reNormal.SixthFloorPerimeterExtension4 = Convert.ToDouble(this.SixthFloorPerimeterExtension4.Text);
                reNormal.SeventhFloorAreaExtension4 = Convert.ToDouble(this.SeventhFloorAreaExtension4.Text);
                reNormal.SeventhFloorHeightExtension4 = Convert.ToDouble(this.SeventhFloorHeightExtension4.Text);
                reNormal.SeventhFloorPerimeterExtension4 = Convert.ToDouble(this.SeventhFloorPerimeterExtension4.Text);
                reNormal.RoofFloorAreaExtension4 = Convert.ToDouble(this.RoofFloorAreaExtension4.Text);
            }

            // Systems 1
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureG || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureH)
            {
                // The outer block admits G and H batches only for the control type. This inner
                // guard keeps them away from the system types and boiler identity, which only
                // normal and MainHeating saves write.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    reNormal.PrimaryHeatingType1 = this.PrimaryHeatingType1.Text;
                    reNormal.PrimaryHeatingType2 = this.PrimaryHeatingType2.Text;

                    // Boiler selection, manufacturer, model and version are copied as text. The
                    // boiler code and efficiency that go with them are taken later from
                    // objHeatingValues under the same guard, not from these strings.
                    reNormal.BoilerSelect = this.BoilerSelect.Text;
                    reNormal.BoilerManufacturer = this.BoilerManufacturer.Text;
                    reNormal.BoilerModel = this.BoilerModel.Text;
                    reNormal.BoilerVersion = this.BoilerVersion.Text;

                    reNormal.PrimaryHeatingType3 = this.PrimaryHeatingType3.Text;
                    reNormal.PrimaryHeatingType4 = this.PrimaryHeatingType4.Text;
                }
                // This is the one field in the block that a G or H batch changes.
                reNormal.PrimaryHeatingControlType = this.PrimaryHeatingControlType.Text;

                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    // Flue, fan, emitter, meter and gas availability are written only with the
                    // main heating system, so a G or H batch leaves them as stored.
                    reNormal.FlueType = this.FlueType.Text;
                    reNormal.FanAssistedPresent = this.FanAssistedPresent.Checked;
                    reNormal.PrimaryHeatingEmitterType = this.PrimaryHeatingEmitterType.Text;
                    reNormal.MeterType = this.MeterType.Text;
                    reNormal.MainsGasAvailable = this.MainsGasAvailable.Checked;
                }
            }
            // The open chimney count is outside every batch group, so only a normal save updates
            // it.
            if (fModeNormal)
            {
                // Parsed as a 16-bit integer. A blank box throws in a normal save, while batch
                // saves never read it.
                reNormal.NoOfOpenChimneys = Convert.ToInt16(this.NoOfOpenChimneys.Text);
            }

            // Systems 2
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
            {
                // Second heating system fields, written in normal and MainHeating saves. No
                // ImprovementMeasure batch touches the second system, including its controls.
                reNormal.PrimaryHeatingType1_2 = this.PrimaryHeatingType1_2.Text;
                reNormal.PrimaryHeatingType2_2 = this.PrimaryHeatingType2_2.Text;

                reNormal.BoilerSelect_2 = this.BoilerSelect_2.Text;
                reNormal.BoilerManufacturer_2 = this.BoilerManufacturer_2.Text;
                reNormal.BoilerModel_2 = this.BoilerModel_2.Text;
                reNormal.BoilerVersion_2 = this.BoilerVersion_2.Text;
                reNormal.PrimaryHeatingType3_2 = this.PrimaryHeatingType3_2.Text;
                reNormal.PrimaryHeatingType4_2 = this.PrimaryHeatingType4_2.Text;
                // The DHW-only flag for the second boiler comes from a check box and cannot fail.
                reNormal.BoilerDHWOnly_2 = this.BoilerDHWOnly_2.Checked;
                // The boiler fraction of the second system is parsed here. Empty text throws, even
                // when the second system is "None".
                reNormal.BoilerFraction_2 = Convert.ToDouble(this.BoilerFraction_2.Text);

                // This provisional value is overwritten further down by
                // objHeatingValues.fHeatingSeparate under the same condition. The later assignment
                // is the one that is stored.
                reNormal.HeatingSeparate = reNormal.PrimaryHeatingType1_2 != "None";

                // The second system's control type follows the MainHeating guard. The first
                // system's control type is also written by G and H batches.
                reNormal.PrimaryHeatingControlType_2 = this.PrimaryHeatingControlType_2.Text;

                reNormal.FlueType_2 = this.FlueType_2.Text;
                reNormal.FanAssistedPresent_2 = this.FanAssistedPresent_2.Checked;
                reNormal.PrimaryHeatingEmitterType_2 = this.PrimaryHeatingEmitterType_2.Text;
            }

            // Systems 3
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
            {
                // The CHP and mains distribution fields are written in MainHeating batches too.
                // Their three number boxes must parse whatever fuel is chosen, so a blank
                // efficiency box aborts a MainHeating batch.
                reNormal.CHPFuel = this.CHPfuel.Text;
                reNormal.CHPHeatEfficiency = Convert.ToDouble(this.CHPHeatEfficiency.Text);
                reNormal.CHPElectricalEfficiency = Convert.ToDouble(this.CHPElectricalEfficiency.Text);
                reNormal.CHPfraction = Convert.ToDouble(this.CHPFraction.Text);
                reNormal.MainsDistributionType = this.MainsDistributionType.Text;
            }

            // Systems 4
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.SecondaryHeating)
            {
                // In this part of the method, a SecondaryHeating batch writes only these two type
                // fields. The matching secondary codes are written further down under the same
                // three-way condition.
                reNormal.SecondaryHeatingType1 = this.SecondaryHeatingType1.Text;
                reNormal.SecondaryHeatingType2 = this.SecondaryHeatingType2.Text;
            }

            // Systems 5
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN)
            {
                // The outer condition admits C, F and N batches, and the inner guards then split
                // the block. An ImprovementMeasureC batch writes only cylinder insulation type and
                // thickness, F writes only the cylinder thermostat flag, and N writes only the
                // solar flag.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    // Water heating type, immersion flags, fuel and cylinder size change only in
                    // normal and MainHeating saves.
                    reNormal.WaterHeatingType = this.WaterHeatingType.Text;

                    reNormal.ElectricImmersionSeparateCylinder = this.ElectricImmersionSeparateCylinder.Checked;
                    reNormal.ElectricImmersionOffPeak = this.ElectricImmersionOffPeak.Checked;

                    reNormal.WaterHeatingFuel = this.WaterHeatingFuel.Text;
                    reNormal.CylinderSize = this.CylinderSize.Text;
                }

                // MainHeating also writes the cylinder insulation, so a MainHeating batch replaces
                // what an earlier ImprovementMeasureC batch set.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureC)
                {
                    reNormal.CylinderInsulationType = this.CylinderInsulationType.Text;
                    reNormal.CylinderInsulationThickness = this.CylinderInsulationThickness.Text;
                }

                // The cylinder thermostat is a check box, so an ImprovementMeasureF batch cannot
                // fail on conversion in this block.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureF)
                {
                    reNormal.CylinderStatPresent = this.CylinderStatPresent.Checked;
                }

                // MainHeating is left out of this guard, so a MainHeating batch does not change
                // the solar water heating flag.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureN)
                {
                    reNormal.SolarHeatingPresent = this.SolarHeatingPresent.Checked;
                }

                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    reNormal.DHWOnlySource = this.DHWOnlySource.Text;
                    reNormal.DHWOnlyFuel = this.DHWOnlyFuel.Text;
                    reNormal.DHWOnlyHeatEfficiency = Convert.ToDouble(this.DHWOnlyHeatEfficiency.Text);
                    reNormal.DHWOnlyElectricalEfficiency = Convert.ToDouble(this.DHWOnlyElectricalEfficiency.Text);
                    reNormal.DHWOnlyFraction = Convert.ToDouble(this.DHWOnlyFraction.Text);
                    reNormal.DHWOnlyCharging = this.DHWOnlyCharging.Text;
                    reNormal.DHWOnlyMainsDistributionType = this.DHWOnlyMainsDistributionType.Text;
                }
            }

            // Systems 6
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV)
            {
                // E, U and V batches enter this block, and each passes one inner guard. E writes
                // the lamp counts and percentage, U writes the PV fields, and V writes the
                // WTPresent flag.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureE)
                {
                    // NoOfLights is stored before NoOfLEL is parsed. In an ImprovementMeasureE
                    // batch, a bad LEL entry therefore leaves the new light count in reNormal
                    // beside the old LEL values.
                    reNormal.NoOfLights = Convert.ToInt16(this.NoOfLights.Text);
                    reNormal.NoOfLEL = Convert.ToInt16(this.NoOfLEL.Text);
                    // The lamp counts are parsed as 16-bit integers; the percentage is derived from them and shown.
                    reNormal.LELPercentage = reNormal.NoOfLights > 0 ? 100 * reNormal.NoOfLEL / reNormal.NoOfLights : 0;
                    // The derived percentage is written back to the form's LELPercentage box, so
                    // SaveData also changes what the user sees. For example, 12 lights with 9 LEL
                    // give 100 * 9 / 12 = 75, and with 0 lights the guard gives 0 and avoids
                    // dividing by zero.
                    this.LELPercentage.Text = reNormal.LELPercentage.ToString();
                }

                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureU)
                {
                    // A U batch writes all seven PV fields together. PVPower and PVPercentage are
                    // parsed, so both boxes need numbers even when PVPresent is unchecked.
                    reNormal.PVPresent = this.PVPresent.Checked;
                    reNormal.PVKnown = this.PVKnown.Checked;
                    // PVPower is stored from the form here. The separate _PVPower field is zeroed
                    // at the end of the method.
                    reNormal.PVPower = Convert.ToDouble(this.PVPower.Text);
                    reNormal.PVAngle = this.PVAngle.Text;
                    reNormal.PVOrientation = this.PVOrientation.Text;
                    reNormal.PVShading = this.PVShading.Text;
                    // Parsed as a 16-bit integer, so a value with a fraction throws.
                    reNormal.PVPercentage = Convert.ToInt16(this.PVPercentage.Text);
                }

                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureV)
                {
                    reNormal.WTPresent = this.WTPresent.Checked;
                }

                // Fixed air conditioning sits inside the E, U and V block but is guarded by
                // fModeNormal alone, so none of those batches changes it.
                if (fModeNormal)
                {
                    reNormal.FixedAirConditioningPresent = this.FixedAirConditioningPresent.Checked;
                }
            }

            if (fModeNormal)
            {
                // Conservatory
                reNormal.ConservatoryType = this.ConservatoryType.Text;
                // The conservatory fields are written only in normal mode. The area and perimeter
                // must parse whatever conservatory type is chosen.
                reNormal.ConservatoryArea = Convert.ToDouble(this.ConservatoryArea.Text);
                // The conservatory height is kept as text, while its area and perimeter are parsed
                // as numbers.
                reNormal.ConservatoryHeight = this.ConservatoryHeight.Text;
                reNormal.ConservatoryPerimeter = Convert.ToDouble(this.ConservatoryPerimeter.Text);
                reNormal.ConservatoryDoubleGlazed = this.ConservatoryDoubleGlazed.Checked;
            }

            if (fModeNormal)
            {
                // Flats
                reNormal.BlockCorridorType = this.BlockCorridorType.Text;
                // The flat block fields are written only in normal mode. The wall length is a
                // double, while floor level and storey count are 16-bit integers, so "1.5" is
                // accepted for the length but throws for the floor level.
                reNormal.BlockWallLength = Convert.ToDouble(this.BlockWallLength.Text);
                reNormal.BlockFloorLevel = Convert.ToInt16(this.BlockFloorLevel.Text);
                reNormal.BlockNoOfStoreys = Convert.ToInt16(this.BlockNoOfStoreys.Text);
                reNormal.BlockFloorType = this.BlockFloorType.Text;
            }

            if (fModeNormal)
            {
                // Comments are copied as typed, with no length or content check here.
                reNormal.Comments = this.Comments.Text;
            }

            // The data version and date chosen on the form are stamped on the record in both
            // modes, batch saves included.
            reNormal.EDVersion = this.strSelectedEDVersion;
            reNormal.EDDate = dtSelectedEDDate;

            // The product database version and date are stamped in both modes, even in batches
            // such as Walls that write no boiler data.
            reNormal.BoilerDatabaseVersion = this.strSelectedProductDatabaseVersion;
            reNormal.BoilerDatabaseDate = dtSelectedProductDatabaseDate;

            // This uses the same guard as the Systems 2 block, so the two HeatingSeparate
            // assignments always happen together. For example, a second system type of "None"
            // first gives false, and then objHeatingValues.fHeatingSeparate replaces it, whatever
            // that flag holds.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
            {
                // This is the final value of HeatingSeparate, and it replaces the one derived from
                // PrimaryHeatingType1_2 above.
                reNormal.HeatingSeparate = objHeatingValues.fHeatingSeparate;
            }

            // objHeatingValues arrays are read at index 1 for the main system and index 2 for the
            // second system. Index 0 is never read here.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureG || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.ImprovementMeasureH)
            {
                // Main system values come from index 1 of each objHeatingValues array. They are
                // written in normal and MainHeating saves, and G and H batches skip them.
                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    reNormal.PrimaryHeatingGroup = objHeatingValues.intPrimaryHeatingGroup[1];
                    reNormal.BoilerEfficiency = objHeatingValues.dblBoilerEfficiency[1];
                    reNormal.BoilerCode = objHeatingValues.lngBoilerCode[1];
                    reNormal.AutoFanAssisted = objHeatingValues.fAutoFanAssisted[1];
                    // The warm air flag is stored as a count: 1 when the system is warm air, 0
                    // otherwise.
                    if (objHeatingValues.fWarmAir[1])
                    {
                        // For example, fWarmAir[1] true stores NoOfWarmAir as 1 and false stores
                        // 0; this branch can produce no other count.
                        reNormal.NoOfWarmAir = 1;
                    }
                    else
                    {
                        reNormal.NoOfWarmAir = 0;
                    }
                    reNormal.CondensingBoiler = objHeatingValues.fCondensing[1];
                    // The heating and fuel codes are read from objHeatingValues, and the matching
                    // text fields were read from the form. This method does not compare the two
                    // sources.
                    reNormal.HeatingCodePrimary = objHeatingValues.lngHeatingCodePrimary[1];
                    reNormal.FuelCodePrimary = objHeatingValues.lngFuelCodePrimary[1];
                }

                // A G or H batch takes only the control code from objHeatingValues, matching the
                // single form field it writes above.
                reNormal.HeatingCodeControls = objHeatingValues.lngHeatingCodeControls[1];

                if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
                {
                    // These underscore-prefixed fields copy product details from objHeatingValues
                    // and are written only together with the main heating system.
                    reNormal._LastYearOfManufacture = objHeatingValues.strLastYearOfManufacture[1];
                    reNormal._MainType = objHeatingValues.strMainType[1];
                    reNormal._FlueType = objHeatingValues.strFlueType[1];
                    reNormal._StoreType = objHeatingValues.strStoreType[1];
                    reNormal._StoreVolume = objHeatingValues.dblStoreVolume[1];
                    reNormal._StoreInsulationType = objHeatingValues.strStoreInsulationType[1];
                    reNormal._StoreInsulationThickness = objHeatingValues.dblStoreInsulationThickness[1];
                    reNormal._AutoCombi = objHeatingValues.fAutoCombi[1];
                    reNormal._StorageCombi = objHeatingValues.fStorageCombi[1];
                    reNormal._Combi = objHeatingValues.fCombi[1];
                    reNormal._FanAssisted = objHeatingValues.fFanAssisted[1];
                    reNormal._BoilerECase = objHeatingValues.dblBoilerECase[1];
                    reNormal._BoilerEWater = objHeatingValues.dblBoilerEWater[1];
                    reNormal._ServiceProvision = objHeatingValues.strServiceProvision[1];
                    reNormal._HWVessel = objHeatingValues.strHWVessel[1];
                }
            }

            // The second system is read from index 2 under the MainHeating guard only. A G or H
            // batch changes the first system's control code but leaves HeatingCodeControls_2 as
            // stored.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
            {
                reNormal.PrimaryHeatingGroup_2 = objHeatingValues.intPrimaryHeatingGroup[2];
                reNormal.BoilerEfficiency_2 = objHeatingValues.dblBoilerEfficiency[2];
                reNormal.BoilerCode_2 = objHeatingValues.lngBoilerCode[2];
                reNormal.AutoFanAssisted_2 = objHeatingValues.fAutoFanAssisted[2];
                // Uses the same one-or-zero mapping as the main system's warm air flag.
                if (objHeatingValues.fWarmAir[2])
                {
                    reNormal.NoOfWarmAir_2 = 1;
                }
                else
                {
                    reNormal.NoOfWarmAir_2 = 0;
                }
                reNormal.CondensingBoiler_2 = objHeatingValues.fCondensing[2];
                reNormal.HeatingCodePrimary_2 = objHeatingValues.lngHeatingCodePrimary[2];
                reNormal.FuelCodePrimary_2 = objHeatingValues.lngFuelCodePrimary[2];
                reNormal.HeatingCodeControls_2 = objHeatingValues.lngHeatingCodeControls[2];

                // The second system's product details mirror the index 1 set written above, field
                // for field with the _2 suffix.
                reNormal._LastYearOfManufacture_2 = objHeatingValues.strLastYearOfManufacture[2];
                reNormal._MainType_2 = objHeatingValues.strMainType[2];
                reNormal._FlueType_2 = objHeatingValues.strFlueType[2];
                reNormal._StoreType_2 = objHeatingValues.strStoreType[2];
                reNormal._StoreVolume_2 = objHeatingValues.dblStoreVolume[2];
                reNormal._StoreInsulationType_2 = objHeatingValues.strStoreInsulationType[2];
                reNormal._StoreInsulationThickness_2 = objHeatingValues.dblStoreInsulationThickness[2];
                reNormal._AutoCombi_2 = objHeatingValues.fAutoCombi[2];
                reNormal._StorageCombi_2 = objHeatingValues.fStorageCombi[2];
                reNormal._Combi_2 = objHeatingValues.fCombi[2];
                reNormal._FanAssisted_2 = objHeatingValues.fFanAssisted[2];
                reNormal._BoilerECase_2 = objHeatingValues.dblBoilerECase[2];
                reNormal._BoilerEWater_2 = objHeatingValues.dblBoilerEWater[2];
                reNormal._ServiceProvision_2 = objHeatingValues.strServiceProvision[2];
                reNormal._HWVessel_2 = objHeatingValues.strHWVessel[2];
            }

            // SecondaryHeating batches write the secondary codes here, matching the type fields
            // written in the Systems 4 section.
            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.SecondaryHeating)
            {
                // The secondary codes are read as single values rather than from indexed arrays.
                // They are written in normal, MainHeating and SecondaryHeating saves.
                reNormal.HeatingCodeSecondary = objHeatingValues.lngHeatingCodeSecondary;
                reNormal.FuelCodeSecondary = objHeatingValues.lngFuelCodeSecondary;
            }

            if (fModeNormal || intBatchApplyMode == Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.MainHeating)
            {
                // The hot water codes and the DHW-only codes follow the MainHeating guard, like
                // the form fields they correspond to.
                reNormal.HeatingCodeWater = objHeatingValues.lngHeatingCodeWater;
                reNormal.FuelCodeWater = objHeatingValues.lngFuelCodeWater;

                reNormal.DHWOnlyHeatingCode = objHeatingValues.lngDHWOnlyHeatingCode;
                reNormal.DHWOnlyFuelCode = objHeatingValues.lngDHWOnlyFuelCode;
            }

            // These three are reset on every save, in both modes, so any value from earlier
            // processing is cleared.
            reNormal._PercentDraughtStripped = 0.0;
            // ApplySecondaryGlazing is forced to false on every save, so any earlier true value
            // does not survive into the saved record.
            reNormal.ApplySecondaryGlazing = false;
            reNormal._PVPower = 0.0;

            // The return value reflects only the property description lookup. Conversion failures
            // surface as exceptions, not as false.
            return (fOk);
        }
    }
}
