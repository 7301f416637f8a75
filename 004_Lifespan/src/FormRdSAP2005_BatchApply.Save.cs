/*
 * Saves the batch-apply form. For each property code in PropertyList, it reads that property's
 * reduced energy survey record and changes CloneType 1 to 5. It then overwrites one group of
 * fields, chosen by ApplyMode (windows, walls, roof or main heating), with values from the form's
 * controls and its selected-boiler fields, and writes the record back. The form closes only after
 * every property has been processed without an exception. Any failure is reported through
 * HandleException and leaves the form open, and the finally block closes any open reader and
 * restores the cursor.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;
using static Lifespan.Business_Objects.RdSAP2005BusObj;

namespace Lifespan
{
    public partial class FormRdSAP2005_BatchApply : System.Windows.Forms.Form
    {
        private void Save_Click(object sender, System.EventArgs e)
        {
            // One record variable is reused for every property and is replaced on each pass of the
            // loop.
            SAP2005.SAP2005DataReduced ODetailRecord = null;

            // A single database access object serves every read and update in the batch.
            SAP2005SqlInterface oDbAccess = new SAP2005SqlInterface();
            // Declared outside the try so that the finally block can still close a reader that an
            // exception left open.
            SqlDataReader oSqlDataReader = null;

            try
            {

                // The wait cursor stays on for the whole batch and is reset in the finally block
                // on both success and failure.
                Cursor.Current = Cursors.WaitCursor;
                {
                    string sSql;
                    for (int i = 0; i < PropertyList.Count; i++)
                    {
                        // Each list entry is converted with Convert.ToInt32, so the entry 42 gives
                        // the filter "PropertyCode = 42". An entry that cannot be converted throws
                        // and stops the whole batch at that property.
                        sSql = "PropertyCode = " + Convert.ToInt32(PropertyList[i]);

                        // When sqlOpenDR returns false, the property is skipped with no update and
                        // no message.
                        if (oDbAccess.sqlOpenDR(ref oSqlDataReader, "983 RdSAP2005-Surveys - Energy Survey - Data Reduced", "", sSql, "", 0L))
                        {
                            // The record is built from the reader before it is closed, and the
                            // reader is closed at once. This lets the same variable be opened
                            // again for the next property.
                            ODetailRecord = SAP2005.SAP2005DataReduced_Return(oSqlDataReader);
                            oSqlDataReader.Close();
                            // A CloneType of 1 is changed to 5 before saving; any other value is
                            // written back unchanged.
                            if (ODetailRecord.CloneType == 1)
                            {
                                ODetailRecord.CloneType = 5;
                            }

                            // Only the group chosen by ApplyMode is overwritten, and every other
                            // field keeps the value just read from the database.
                            switch (ApplyMode)
                            {
                                case BatchApplyMode.Windows:
                                    ODetailRecord.WindowAreaMain = WindowAreaMain.Text;
                                    // Convert.ToInt16 throws on empty or non-numeric text. That
                                    // aborts the batch at the first property, before its update is
                                    // written.
                                    ODetailRecord.DoubleGlazingPercentageMain = Convert.ToInt16(DoubleGlazingPercentageMain.Text);
                                    ODetailRecord.DoubleGlazingInstalledMain = DoubleGlazingInstalledMain.Text;
                                    ODetailRecord.DoubleGlazingMultipleMain = DoubleGlazingMultipleMain.Checked;
                                    ODetailRecord.DoubleGlazingTypeMain = DoubleGlazingTypeMain.Text;
                                    break;
                                case BatchApplyMode.Walls:
                                    ODetailRecord.WallConstructionMain = WallConstructionMain.Text;
                                    ODetailRecord.WallInsulationMain = WallInsulationMain.Text;
                                    ODetailRecord.WallInsulationEvidenceMain = WallInsulationEvidenceMain.Text;
                                    // Extension values are copied from the Main controls, not from
                                    // separate extension inputs. Each extension is updated only
                                    // when its own age band is not "Not Applicable", so a property
                                    // may get the first extension, the second, both or neither.
                                    if (ApplyWallsToExtension.Checked)
                                    {
                                        if (ODetailRecord.AgeBandExtension != "Not Applicable")
                                        {
                                            ODetailRecord.WallConstructionExtension = WallConstructionMain.Text;
                                            ODetailRecord.WallInsulationExtension = WallInsulationMain.Text;
                                            ODetailRecord.WallInsulationEvidenceExtension = WallInsulationEvidenceMain.Text;
                                        }
                                        if (ODetailRecord.AgeBandExtension2 != "Not Applicable")
                                        {
                                            ODetailRecord.WallConstructionExtension2 = WallConstructionMain.Text;
                                            ODetailRecord.WallInsulationExtension2 = WallInsulationMain.Text;
                                            ODetailRecord.WallInsulationEvidenceExtension2 = WallInsulationEvidenceMain.Text;
                                        }
                                    }
                                    break;
                                case BatchApplyMode.Roof:
                                    ODetailRecord.RoofConstructionMain = RoofConstructionMain.Text;
                                    ODetailRecord.RoofAccessMain = RoofAccessMain.Checked;
                                    ODetailRecord.RoofInsulationTypeMain = RoofInsulationTypeMain.Text;
                                    ODetailRecord.RoofInsulationThicknessMain = RoofInsulationThicknessMain.Text;
                                    ODetailRecord.RoofInsulationExtraMain = RoofInsulationExtraMain.Checked;
                                    ODetailRecord.RoofInsulationEvidenceMain = RoofInsulationEvidenceMain.Text;

                                    // This follows the same rule as for walls: each extension is
                                    // checked separately against "Not Applicable", and it receives
                                    // the Main roof values.
                                    if (ApplyRoofToExtension.Checked)
                                    {
                                        if (ODetailRecord.AgeBandExtension != "Not Applicable")
                                        {
                                            ODetailRecord.RoofConstructionExtension = RoofConstructionMain.Text;
                                            ODetailRecord.RoofAccessExtension = RoofAccessMain.Checked;
                                            ODetailRecord.RoofInsulationTypeExtension = RoofInsulationTypeMain.Text;
                                            ODetailRecord.RoofInsulationThicknessExtension = RoofInsulationThicknessMain.Text;
                                            ODetailRecord.RoofInsulationExtraExtension = RoofInsulationExtraMain.Checked;
                                            ODetailRecord.RoofInsulationEvidenceExtension = RoofInsulationEvidenceMain.Text;
                                        }
                                        if (ODetailRecord.AgeBandExtension2 != "Not Applicable")
                                        {
                                            ODetailRecord.RoofConstructionExtension2 = RoofConstructionMain.Text;
                                            ODetailRecord.RoofAccessExtension2 = RoofAccessMain.Checked;
                                            ODetailRecord.RoofInsulationTypeExtension2 = RoofInsulationTypeMain.Text;
                                            ODetailRecord.RoofInsulationThicknessExtension2 = RoofInsulationThicknessMain.Text;
                                            ODetailRecord.RoofInsulationExtraExtension2 = RoofInsulationExtraMain.Checked;
                                            ODetailRecord.RoofInsulationEvidenceExtension2 = RoofInsulationEvidenceMain.Text;
                                        }
                                    }
                                    break;

                                case BatchApplyMode.MainHeating:
                                    ODetailRecord.PrimaryHeatingType1 = PrimaryHeatingType1.Text;

                                    // PrimaryHeatingType2 is a form member read without .Text, and
                                    // the same value goes into both the plain and the RDSAP field.
                                    ODetailRecord.PrimaryHeatingType2 = PrimaryHeatingType2;
                                    ODetailRecord.PrimaryHeatingType2RDSAP = PrimaryHeatingType2;

                                    ODetailRecord.CHPFuel = CHPfuel.Text;
                                    ODetailRecord.BoilerSelect = BoilerSelect.Text;
                                    ODetailRecord.BoilerManufacturer = BoilerManufacturer.Text;
                                    ODetailRecord.BoilerModel = BoilerModel.Text;
                                    ODetailRecord.BoilerVersion = BoilerVersion.Text;
                                    // Double.Parse uses the current culture and throws on empty
                                    // text. This field, and the CHP fields below, must hold a
                                    // number even when they do not apply to the property.
                                    ODetailRecord.BoilerEfficiency = Double.Parse(BoilerEfficiency.Text);
                                    ODetailRecord.PrimaryHeatingType3 = PrimaryHeatingType3.Text;
                                    ODetailRecord.PrimaryHeatingType4 = PrimaryHeatingType4.Text;
                                    ODetailRecord.PrimaryHeatingControlType = PrimaryHeatingControlType.Text;
                                    ODetailRecord.NoOfOpenChimneys = Convert.ToInt16(NoOfOpenChimneys.Text);
                                    ODetailRecord.FlueType = FlueType.Text;
                                    ODetailRecord.FanAssistedPresent = FanAssistedPresent.Checked;
                                    ODetailRecord.PrimaryHeatingEmitterType = PrimaryHeatingEmitterType.Text;
                                    ODetailRecord.MeterType = MeterType.Text;
                                    ODetailRecord.MainsGasAvailable = MainsGasAvailable.Checked;
                                    ODetailRecord.MainsDistributionType = MainsDistributionType.Text;
                                    ODetailRecord.CHPfraction = Double.Parse(CHPFraction.Text);
                                    ODetailRecord.CHPElectricalEfficiency = Double.Parse(CHPElectricalEfficiency.Text);
                                    ODetailRecord.CHPHeatEfficiency = Double.Parse(CHPHeatEfficiency.Text);
                                    ODetailRecord.SecondaryHeatingType1 = SecondaryHeatingType1.Text;
                                    ODetailRecord.SecondaryHeatingType2 = SecondaryHeatingType2.Text;
                                    ODetailRecord.WaterHeatingType = WaterHeatingType.Text;
                                    ODetailRecord.WaterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;
                                    ODetailRecord.CylinderSize = CylinderSize.Text;
                                    ODetailRecord.CylinderInsulationType = CylinderInsulationType.Text;
                                    ODetailRecord.CylinderInsulationThickness = CylinderInsulationThickness.Text;
                                    ODetailRecord.CylinderStatPresent = CylinderStatPresent.Checked;
                                    ODetailRecord.SolarHeatingPresent = SolarHeatingPresent.Checked;
                             
                                    // These values come from the boiler selection stored on the
                                    // form, not from visible controls. Convert.ToInt32 throws
                                    // OverflowException if lngSelectedBoilerCode is outside the
                                    // Int32 range.
                                    ODetailRecord.BoilerDatabaseVersion = strSelectedBoilerDatabaseVersion;
                                    ODetailRecord.BoilerDatabaseDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(objSelectedBoilerDatabaseDate);
                                    ODetailRecord.BoilerCode = Convert.ToInt32(lngSelectedBoilerCode);
                                    ODetailRecord.AutoFanAssisted = fSelectedAutoFanAssisted;

                                    // The warm-air flag is stored as a count: true becomes 1 and
                                    // false becomes 0.
                                    if (fSelectedWarmAir)
                                    {
                                        ODetailRecord.NoOfWarmAir = 1;
                                    }
                                    else
                                    {
                                        ODetailRecord.NoOfWarmAir = 0;
                                    }

                                    ODetailRecord.PrimaryHeatingGroup = intSelectedGroup;
                                    ODetailRecord.CondensingBoiler = fSelectedCondensing;

                                    // HeatingCodePrimary, FuelCodePrimary and HeatingCodeControls
                                    // are string members of the form, while the secondary and
                                    // water codes are read from controls. Each is parsed with
                                    // Int32.Parse, which throws on text that is not numeric.
                                    ODetailRecord.HeatingCodePrimary = Int32.Parse(HeatingCodePrimary);
                                    ODetailRecord.FuelCodePrimary = Int32.Parse(FuelCodePrimary);

                                    ODetailRecord.HeatingCodeControls = Int32.Parse(HeatingCodeControls);
                                    ODetailRecord.HeatingCodeSecondary = Int32.Parse(HeatingCodeSecondary.Text);
                                    ODetailRecord.FuelCodeSecondary = Int32.Parse(FuelCodeSecondary.Text);
                                    ODetailRecord.HeatingCodeWater = Int32.Parse(HeatingCodeWater.Text);
                                    ODetailRecord.FuelCodeWater = Int32.Parse(FuelCodeWater.Text);

                                    ODetailRecord.WaterHeatingFuel = WaterHeatingFuel.Text;

                                    // The underscore-prefixed fields are filled from the stored
                                    // boiler selection rather than from any control.
                                    ODetailRecord._StoreType = strSelectedStoreType;
                                    ODetailRecord._StoreVolume = dblSelectedStoreVolume;
                                    ODetailRecord._StoreInsulationType = strSelectedStoreInsulationType;
                                    ODetailRecord._StoreInsulationThickness = intSelectedStoreInsulationThickness;
                                    ODetailRecord._LastYearOfManufacture = strSelectedLastYearOfManufacture;

                                    ODetailRecord._MainType = strSelectedMainType;
                                    ODetailRecord._AutoCombi = fSelectedAutoCombi;
                                    ODetailRecord._StorageCombi = fSelectedStorageCombi;
                                    ODetailRecord._Combi = fSelectedCombi; 
                                    ODetailRecord._FlueType = strSelectedFlueType;
                                    ODetailRecord._FanAssisted = fSelectedFanAssisted;
                                    break;
                                default:
                                    // An unknown mode is caught below and reported, and no further
                                    // properties are updated.
                                    throw new Exception("ApplyMode was not recognised.");
                            }

                            // The update filter quotes the PropertyCode held in the record, so
                            // code 42 gives "PropertyCode='42'". FormatReducedEnergyFields turns
                            // the whole record, changed group included, into the values to write.
                            oDbAccess.sqlUpdate("983 RdSAP2005-Surveys - Energy Survey - Data Reduced", SAP2005.FormatReducedEnergyFields(ODetailRecord), "PropertyCode='" + ODetailRecord.PropertyCode + "'", "");
                        }
                    }
                }
                // This is reached only when the loop completes. Properties skipped because
                // sqlOpenDR returned false do not stop the form from closing.
                Close();
            }
            catch (Exception oEx)
            {
                // The form stays open after an error. Updates already sent for earlier properties
                // in the list are not undone by this method.
                Lifespan.Core.Utilities.HandleException("Unable to Batch Update RdSAP2005.", oEx);
            }
            finally
            {
                // A reader is still open here only if an exception was thrown between opening it
                // and the Close call inside the loop.
                if (oSqlDataReader != null && !oSqlDataReader.IsClosed)
                {
                    oSqlDataReader.Close();
                }
                // The cursor is reset whatever the outcome, including after a reported exception.
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Closes the form without reading or writing any record.
        /// </summary>
        private void Cancel_Click(object sender, System.EventArgs e)
        {
            Close();
        }
    }   
}
