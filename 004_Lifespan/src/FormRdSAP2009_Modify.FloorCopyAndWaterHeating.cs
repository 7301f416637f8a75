/*
 * Backs part of a modify form for an RdSAP 2009 assessment, covering three jobs. Copy buttons for
 * extensions 2 to 4 write the ground-floor area, height and perimeter into the upper floors that
 * the storey count covers. RefreshWaterHeating rebuilds the water-heating list from the current
 * main, second and secondary heating choices. It first resets the shared fExclude* fields through
 * InitWaterHeatingOptions, then narrows them with ExcludeAllWaterHeatingOptionsExcept and direct
 * assignments, and finally turns each set flag into a WHERE condition. SelectMainHeatingSystem
 * points the shared objHeatingControls holder at the first or second system's controls, and
 * RefreshMainHeatingControls then fills whichever control-type list that holder references.
 */
namespace Lifespan
{
    using System;
    using System.ComponentModel;
    using System.Security.Cryptography;
    using System.Security.Permissions;
    using System.Windows.Forms;

    public partial class FormRdSAP2009_Modify : Form
    {
        /// <summary>
        /// Copies the ground floor of extension 2 onto floors 1 up to storey count minus one,
        /// stopping at the seventh floor. All three ground values must pass IsValidNumber before
        /// any copying happens. The text is copied exactly as typed, with no numeric conversion.
        /// For example, "3" storeys fills the first and second floors, and "12" fills only the
        /// first through seventh.
        /// </summary>
        private void CopyGroundFloorExtension2_Click(object sender, EventArgs e)
        {
            // Stays 0 when the storey box is empty, and 0 falls below every threshold below, so
            // nothing is copied.
            int floorCount = 0;

            if (SAP2005General.IsValidNumber(this.GroundFloorAreaExtension2.Text) && SAP2005General.IsValidNumber(this.GroundFloorHeightExtension2.Text) && SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension2.Text))
            {
                // An empty storey count is read as 0, so nothing is copied. Any other text must be
                // a whole number; non-integer text such as "2.5" shows a message and copies nothing.
                if (this.NoOfStoreysExtension2.Text == string.Empty)
                {
                    floorCount = 0;
                }
                else if (!int.TryParse(this.NoOfStoreysExtension2.Text, out floorCount))
                {
                    // Focus moves to the offending box before the message appears, so the user is
                    // left on the field to correct. The return leaves every upper-floor box
                    // untouched.
                    this.NoOfStoreysExtension2.Focus();
                    SAP2005General.StopMessage("Invalid No of Floors");
                    return;
                }
                
                // The thresholds are cumulative, so each block runs for every count at or above
                // it. Floors above the count are not cleared; a count of 2 overwrites only the
                // first floor and leaves any earlier second-floor values in place. Counts of 1, 0
                // or negative copy nothing and show no message.
                if (floorCount >= 2)
                {
                    this.FirstFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.FirstFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.FirstFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;                
                }
                if (floorCount >= 3)
                {
                    this.SecondFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.SecondFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.SecondFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
                if (floorCount >= 4)
                {
                    this.ThirdFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.ThirdFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.ThirdFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
                if (floorCount >= 5)
                {
                    this.FourthFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.FourthFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.FourthFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
                if (floorCount >= 6)
                {
                    this.FifthFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.FifthFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.FifthFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
                if (floorCount >= 7)
                {
                    this.SixthFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.SixthFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.SixthFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
                if (floorCount >= 8)
                {
                    this.SeventhFloorAreaExtension2.Text = this.GroundFloorAreaExtension2.Text;
                    this.SeventhFloorHeightExtension2.Text = this.GroundFloorHeightExtension2.Text;
                    this.SeventhFloorPerimeterExtension2.Text = this.GroundFloorPerimeterExtension2.Text;
                }
            }
            else
            {
                // Reached only when at least one ground value is invalid. The checks run in the
                // order area, height, perimeter, and the first failure returns, so only one
                // message is shown even if several fields are bad.
                if (!SAP2005General.IsValidNumber(this.GroundFloorAreaExtension2.Text))
                {
                    this.GroundFloorAreaExtension2.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Area");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorHeightExtension2.Text))
                {
                    this.GroundFloorHeightExtension2.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Height");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension2.Text))
                {
                    this.GroundFloorPerimeterExtension2.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Perimeter");
                    return;
                }
            }
        }

        /// <summary>
        /// Same routine as the extension 2 copy, wired to extension 3's boxes. It validates the
        /// three ground values, reads the storey count as a whole number, and copies ground values
        /// to floors 1 up to the count minus one, stopping at the seventh floor.
        /// </summary>
        private void CopyGroundFloorExtension3_Click(object sender, EventArgs e)
        {
            int floorCount = 0;

            if (SAP2005General.IsValidNumber(this.GroundFloorAreaExtension3.Text) && SAP2005General.IsValidNumber(this.GroundFloorHeightExtension3.Text) && SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension3.Text))
            {
                // As with extension 2, an empty storey box counts as zero floors. Any other text
                // must parse as a whole number, or the method stops with a message.
                if (this.NoOfStoreysExtension3.Text == string.Empty)
                {
                    floorCount = 0;
                }
                else if (!int.TryParse(this.NoOfStoreysExtension3.Text, out floorCount))
                {
                    this.NoOfStoreysExtension3.Focus();
                    SAP2005General.StopMessage("Invalid No of Floors");
                    return;
                }

                // Example: a count of 5 fills the first to fourth floors of extension 3. The fifth
                // to seventh floors keep whatever they held.
                if (floorCount >= 2)
                {
                    this.FirstFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.FirstFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.FirstFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;                
                }
                if (floorCount >= 3)
                {
                    this.SecondFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.SecondFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.SecondFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
                if (floorCount >= 4)
                {
                    this.ThirdFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.ThirdFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.ThirdFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
                if (floorCount >= 5)
                {
                    this.FourthFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.FourthFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.FourthFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
                if (floorCount >= 6)
                {
                    this.FifthFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.FifthFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.FifthFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
                if (floorCount >= 7)
                {
                    this.SixthFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.SixthFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.SixthFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
                if (floorCount >= 8)
                {
                    this.SeventhFloorAreaExtension3.Text = this.GroundFloorAreaExtension3.Text;
                    this.SeventhFloorHeightExtension3.Text = this.GroundFloorHeightExtension3.Text;
                    this.SeventhFloorPerimeterExtension3.Text = this.GroundFloorPerimeterExtension3.Text;
                }
            }
            else
            {
                // Only the first invalid ground field is reported and focused; the later fields
                // are not checked once one fails.
                if (!SAP2005General.IsValidNumber(this.GroundFloorAreaExtension3.Text))
                {
                    this.GroundFloorAreaExtension3.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Area");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorHeightExtension3.Text))
                {
                    this.GroundFloorHeightExtension3.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Height");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension3.Text))
                {
                    this.GroundFloorPerimeterExtension3.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Perimeter");
                    return;
                }
            }
        }

        /// <summary>
        /// Same routine for extension 4. Only the control names differ, so a change to the copy or
        /// validation rules has to be made in all three handlers to keep them consistent.
        /// </summary>
        private void CopyGroundFloorExtension4_Click(object sender, EventArgs e)
        {
            int floorCount = 0;

            if (SAP2005General.IsValidNumber(this.GroundFloorAreaExtension4.Text) && SAP2005General.IsValidNumber(this.GroundFloorHeightExtension4.Text) && SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension4.Text))
            {
                // An empty count copies nothing. Non-integer text focuses the storey box and stops
                // before any floor is written.
                if (this.NoOfStoreysExtension4.Text == string.Empty)
                {
                    floorCount = 0;
                }
                else if (!int.TryParse(this.NoOfStoreysExtension4.Text, out floorCount))
                {
                    this.NoOfStoreysExtension4.Focus();
                    SAP2005General.StopMessage("Invalid No of Floors");
                    return;
                }

                // Counts of 8 or more copy up to the seventh floor only, because no higher floor
                // controls are handled here.
                if (floorCount >= 2)
                {
                    this.FirstFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.FirstFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.FirstFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;                
                }
                if (floorCount >= 3)
                {
                    this.SecondFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.SecondFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.SecondFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
                if (floorCount >= 4)
                {
                    this.ThirdFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.ThirdFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.ThirdFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
                if (floorCount >= 5)
                {
                    this.FourthFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.FourthFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.FourthFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
                if (floorCount >= 6)
                {
                    this.FifthFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.FifthFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.FifthFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
                if (floorCount >= 7)
                {
                    this.SixthFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.SixthFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.SixthFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
                if (floorCount >= 8)
                {
                    this.SeventhFloorAreaExtension4.Text = this.GroundFloorAreaExtension4.Text;
                    this.SeventhFloorHeightExtension4.Text = this.GroundFloorHeightExtension4.Text;
                    this.SeventhFloorPerimeterExtension4.Text = this.GroundFloorPerimeterExtension4.Text;
                }
            }
            else
            {
                // The validation order here matches the other two handlers: area, then height,
                // then perimeter.
                if (!SAP2005General.IsValidNumber(this.GroundFloorAreaExtension4.Text))
                {
                    this.GroundFloorAreaExtension4.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Area");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorHeightExtension4.Text))
                {
                    this.GroundFloorHeightExtension4.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Height");
                    return;
                }
                if (!SAP2005General.IsValidNumber(this.GroundFloorPerimeterExtension4.Text))
                {
                    this.GroundFloorPerimeterExtension4.Focus();
                    SAP2005General.StopMessage("Invalid Ground Floor Perimeter");
                    return;
                }
            }
        }
        
        /// <summary>
        /// Sets the baseline before the heating-specific rules run. For system 1, only "None" and
        /// "from main heating system" are allowed. All of system 2 and all secondary options are
        /// excluded. The general options (immersion, instantaneous, boiler circulator, range
        /// cooker, community hot water) are allowed. RefreshWaterHeating calls this first so flags
        /// from a previous refresh do not carry over.
        /// </summary>
        private void InitWaterHeatingOptions()
        {
            // System 1
            fExcludeNone = false;
            fExcludeMain = false;
            fExcludeCombi = true;
            fExcludeStorageCombi = true;
            fExcludeCPSU = true;
            fExcludeElectricCPSU = true;
            fExcludeThermalStore = true;
            fExcludeCogen = true;
            fExcludeHeatPump = true;
            fExcludeCommunityScheme = true;
            fExcludeWarmAirCirculator = true;
            fExcludeGasBackBoiler = true;
            // System 2
            fExcludeSystem2 = true;
            // Leaving this false has no visible effect while fExcludeSystem2 is true.
            // RefreshWaterHeating reads the per-option system-2 flags only when the whole
            // second-system category is included.
            fExcludeMain2 = false;
            fExcludeCombi2 = true;
            fExcludeStorageCombi2 = true;
            fExcludeCPSU2 = true;
            fExcludeElectricCPSU2 = true;
            fExcludeThermalStore2 = true;
            fExcludeCogen2 = true;
            fExcludeHeatPump2 = true;
            fExcludeWarmAirCirculator2 = true;
            fExcludeGasBackBoiler2 = true;
            // Secondary heat
            fExcludeSecondary = true;
            fExcludeSecondaryBackBoiler = true;
            // Other
            fExcludeImmersion = false;
            fExcludeInstantaneous = false;
            fExcludeBoilerCirculator = false;
            fExcludeRangeCooker = false;
            fExcludeCommunityDHW = false;
        }

        /// <summary>
        /// Single-exception overload. It passes a throwaway local as the second exception, so only
        /// the one field passed in ends up false.
        /// </summary>
        private void ExcludeAllWaterHeatingOptionsExcept(ref bool fException1)
        {
            bool h2oExcept2 = false;
            ExcludeAllWaterHeatingOptionsExcept(ref fException1, ref h2oExcept2);
        }
        /// <summary>
        /// Sets every exclusion flag true, then clears the one or two flags passed by reference.
        /// Because callers pass the fExclude fields themselves, the final two assignments re-enable
        /// exactly those options. The clearing must come after the blanket assignment, or it would
        /// be overwritten. Every flag is reset, including system 1's and the general options, so
        /// after a call with fExcludeCombi only the combi row survives the filter until later code
        /// clears more flags.
        /// </summary>
        private void ExcludeAllWaterHeatingOptionsExcept(ref bool fException1, ref bool fException2)
        {
            fExcludeNone = true;
            fExcludeMain = true;
            fExcludeCombi = true;
            fExcludeStorageCombi = true;
            fExcludeCPSU = true;
            fExcludeElectricCPSU = true;
            fExcludeThermalStore = true;
            fExcludeCogen = true;
            fExcludeHeatPump = true;
            fExcludeCommunityScheme = true;
            fExcludeWarmAirCirculator = true;
            fExcludeGasBackBoiler = true;
            // System 2
            fExcludeSystem2 = true;
            fExcludeMain2 = true;
            fExcludeCombi2 = true;
            fExcludeStorageCombi2 = true;
            fExcludeCPSU2 = true;
            fExcludeElectricCPSU2 = true;
            fExcludeThermalStore2 = true;
            fExcludeCogen2 = true;
            fExcludeHeatPump2 = true;
            fExcludeWarmAirCirculator2 = true;
            fExcludeGasBackBoiler2 = true;
            // Secondary heat
            fExcludeSecondary = true;
            fExcludeSecondaryBackBoiler = true;
            // Other
            fExcludeImmersion = true;
            fExcludeInstantaneous = true;
            fExcludeBoilerCirculator = true;
            fExcludeRangeCooker = true;
            fExcludeCommunityDHW = true;
            // Exceptions
            fException1 = false;
            // If the same field is passed as both exceptions, it simply ends up false.
            fException2 = false;
        }

        // Enable Hot Water Options to be refreshed any time, not just on tab change...
        private void RefreshWaterHeating()
        {
            // Reads every heating selection into locals, derives exclusion flags from them and
            // from objHeatingValues, then builds and runs a filtered query against the
            // water-heating table. objHeatingValues arrays use index 1 for the first main system
            // and 2 for the second, so they must already match the current selections. The control
            // text is saved before the list is refilled so the previous choice can be restored
            // afterwards.
            SAP2005SqlInterface q = new SAP2005SqlInterface();
            string strSQL = string.Empty;
            string strSelect = null;
            string strFrom = null;
            string strWhere = null;
            string strOrderBy = null;
            string mainHeatType1 = null;
            string mainHeatType2 = null;
            string mainHeatType3 = null;
            string mainHeatType4 = null;
            string boilerType = null;
            string strElecTariff = null;
            string mainHeatType1_2 = null;
            string mainHeatType2_2 = null;
            string mainHeatType3_2 = null;
            string mainHeatType4_2 = null;
            string boilerType_2 = null;
            string secondaryHeatType1 = null;
            string secondaryHeatType2 = null;
            string strHW = null;

            mainHeatType1 = PrimaryHeatingType1.Text;
            mainHeatType2 = PrimaryHeatingType2.Text;
            mainHeatType3 = PrimaryHeatingType3.Text;
            mainHeatType4 = PrimaryHeatingType4.Text;
            boilerType = BoilerSelect.Text;
            // The tariff is derived from the meter type and system 1's boiler and heating types.
            // It is used only near the end, to choose which immersion rows to drop.
            strElecTariff = SAP2009.RDGetElectricityTariff(MeterType.Text, boilerType, mainHeatType3, mainHeatType4);

            mainHeatType1_2 = PrimaryHeatingType1_2.Text;
            mainHeatType2_2 = PrimaryHeatingType2_2.Text;
            mainHeatType3_2 = PrimaryHeatingType3_2.Text;
            mainHeatType4_2 = PrimaryHeatingType4_2.Text;
            boilerType_2 = BoilerSelect_2.Text;

            secondaryHeatType1 = SecondaryHeatingType1.Text;
            secondaryHeatType2 = SecondaryHeatingType2.Text;
            strHW = WaterHeatingType.Text; // save in memory so can reselect after refresh

            // The base query lists every RdSAP-eligible row. Each flag left true later appends an
            // "AND column <> value" condition, so the list only ever shrinks from this starting
            // set.
            strSelect = "SELECT WaterHeatingType ";
            strFrom = "FROM SAP_WaterHeatingSystems";
            strWhere = "WHERE ExcludeRDSAP = 0";
            strOrderBy = "ORDER BY [Order]";

            // 1. Exclude boiler/main heating system specific H2O options by default...
            InitWaterHeatingOptions();

            // 2. Exclude boiler/main heating system specific H2O options by looking at heating system in database...
            if (mainHeatType1 == "None") // air conditioning only type heating controls for example - no water heating available
            {
                // Only "from main heating system" is added to the exclusions here. The other
                // system-1 flags keep their baseline values.
                fExcludeMain = true;
            } else if (boilerType == "Product Database (Gas-LPG-Oil)")
            {
                // Product-database gas, LPG or oil boiler: store type is tested first, then main
                // type, and the first match wins. For example, a store type containing "Storage
                // Combination Boiler" leaves only the storage-combi row. When none of the three
                // tests match, the baseline flags stay, so "from main" remains offered.
                if (objHeatingValues.strStoreType[1].Contains("Storage Combination Boiler"))
                {
                    ExcludeAllWaterHeatingOptionsExcept(ref fExcludeStorageCombi);
                }
                else if (objHeatingValues.strStoreType[1] == "CPSU")
                {
                    ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCPSU);
                }
                else if (objHeatingValues.strMainType[1] == "Combi")
                {
                    ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi);
                }
            }
            else if (SAP2009.IsBoilerEfficiencySourcePackage(boilerType))
            {
                // Ends true only when the package's hot water is not integral. In that case
                // several water-only options are removed further down.
                bool fCOP_ALLOWED = false;
                fCOP_ALLOWED = false;
                // For a package with hot-water service and an integral vessel, only the
                // cogeneration row (for micro-cogeneration) or the heat-pump row (for every other
                // package type) remains.
                if (SAP2009.IsPackageHWPresent(objHeatingValues.strServiceProvision[1]) && objHeatingValues.strHWVessel[1] == "Integral")
                {
                    if (boilerType == "Product Database (Micro-Cogeneration)")
                    {
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCogen);
                    }
                    else
                    {
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeHeatPump);
                    }
                }
                else
                {
                    // For a non-integral product-database heat pump, "from main" is swapped for
                    // "from heat pump". Other package types keep the baseline, with "from main"
                    // allowed.
                    if (boilerType == "Product Database (Heat Pumps)")
                    {
                        fExcludeMain = true;
                        fExcludeHeatPump = false;
                    }

                    fCOP_ALLOWED = true;
                }

                // Removes secondary, secondary back boiler, boiler circulator, range cooker and
                // community hot water, while leaving immersion and instantaneous. The
                // secondary-heating step further down can still re-enable one of the first two.
                if (fCOP_ALLOWED==true)
                {
                    fExcludeSecondary = true;
                    fExcludeSecondaryBackBoiler = true;
                    fExcludeBoilerCirculator = true;
                    fExcludeRangeCooker = true;
                    fExcludeCommunityDHW = true;
                }
            }
            else
            {
                // Covers every boiler source that is neither the gas/LPG/oil product database nor
                // a package, and acts only when the source is not a database. Community heating is
                // tested first, then electric CPSU (from heating type 4), then CPSU (from heating
                // type 3).
                if (!SAP2009.IsBoilerEfficiencySourceDatabase(boilerType))
                {
                    if (SAP2009.IsMH_Community(mainHeatType1))
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCommunityScheme);
                    else if (SAP2009.IsMH_ElectricCPSU(mainHeatType4))
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeElectricCPSU);
                    else if (SAP2009.IsMH_CPSU(mainHeatType3))
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCPSU);
                    else
                    {
                        // An automatic combi narrows the list to the combi row, plus the
                        // storage-combi row when the boiler is also a storage combi.
                        if (objHeatingValues.fAutoCombi[1])
                        {
                            if (objHeatingValues.fStorageCombi[1])
                            {
                                ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi, ref fExcludeStorageCombi);
                            }
                            else
                            {
                                ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi);
                            }
                        }
                        else
                        {
                            // Combi boilers can still send their primary space heating output to the storage
                            // It's only instantaneous heaters (i.e. no primary store at all) which can be totally excluded otherwise
                            if (objHeatingValues.fCombi[1])
                            {
                                // A non-automatic combi adds the combi row alongside the baseline
                                // options rather than replacing them.
                                fExcludeCombi = false;
                                if (objHeatingValues.fStorageCombi[1])
                                {
                                    fExcludeStorageCombi = false;
                                }
                            }
                            else
                            {
                                // Example: a group 4 system with "Gas" as heating type 2
                                // re-enables the gas back boiler row. Combined with the group
                                // check below, "from main" is then removed, so the back boiler
                                // takes its place.
                                if (objHeatingValues.intPrimaryHeatingGroup[1] == 4 || objHeatingValues.intPrimaryHeatingGroup[1] == 6)  // Boiler with rads or boiler with UFH
                                {
                                    if (mainHeatType2 == "Gas")
                                    {
                                        fExcludeGasBackBoiler = false;
                                    }
                                }
                                else if (objHeatingValues.intPrimaryHeatingGroup[1] == 5)   // Warm air heater
                                {
                                    // Warm air heaters gain the circulator option unless heating
                                    // type 3 is a heat-pump dry system.
                                    if (!SAP2009.IsMH_HeatPumpDrySystem(mainHeatType3))
                                    {
                                        fExcludeWarmAirCirculator = false;
                                    }
                                }
                            }
                        }
                    }

                    // This runs after every branch above, including the ExcludeAll cases, and only
                    // ever sets fExcludeMain. It removes "from main" for group 3, group 4, group 5
                    // unless a heat-pump dry system, group 6 unless heating type 4 is a boiler,
                    // and group 7.
                    if (objHeatingValues.intPrimaryHeatingGroup[1] == 3    // Older traditional gas/oil
                        || objHeatingValues.intPrimaryHeatingGroup[1] == 4 // Boiler with rads
                        || (objHeatingValues.intPrimaryHeatingGroup[1] == 5 && !SAP2009.IsMH_HeatPumpDrySystem(mainHeatType3)) // warm air but not heat pump
                        || (objHeatingValues.intPrimaryHeatingGroup[1] == 6 && !SAP2009.IsMH_Boiler(mainHeatType4)) // Can't be gas powered OS boiler 
                        || (objHeatingValues.intPrimaryHeatingGroup[1] == 7)) // any storage heater
                    {
                        fExcludeMain = true;
                    }
                }
            }

            // A second main system is present. The whole second-system category is included, the
            // second system's cogeneration and heat-pump rows start excluded, and then the first
            // system's rules are repeated with index 2 and the "_2" selections. Any
            // ExcludeAllWaterHeatingOptionsExcept call here resets every flag, system 1's
            // included, before clearing its exception.
            if (mainHeatType1_2 != "None")
            {
                fExcludeSystem2 = false; // include system 2
                fExcludeMain2 = false; // but don't automatically exclude same again
                fExcludeCogen2 = true;
                fExcludeHeatPump2 = true;

                if (boilerType_2 == "Product Database (Gas-LPG-Oil)")
                {
                    if (objHeatingValues.strStoreType[2].Contains("Storage Combination Boiler"))
                    {
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeStorageCombi2);
                    }
                    else if (objHeatingValues.strStoreType[2] == "CPSU")
                    {
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCPSU2);
                    }
                    else if (objHeatingValues.strMainType[2] == "Combi")
                    {
                        ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi2);
                    }
                }
                else
                {
                    // Unlike system 1, there is no community-scheme test and no package branch for
                    // the second system.
                    if (!SAP2009.IsBoilerEfficiencySourceDatabase(boilerType_2))
                    {
                        if (SAP2009.IsMH_ElectricCPSU(mainHeatType4_2))
                            ExcludeAllWaterHeatingOptionsExcept(ref fExcludeElectricCPSU2);
                        else if (SAP2009.IsMH_CPSU(mainHeatType3_2))
                            ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCPSU2);
                        else
                        {
                            if (objHeatingValues.fAutoCombi[2])
                            {
                                if (objHeatingValues.fStorageCombi[2])
                                {
                                    ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi2, ref fExcludeStorageCombi2);
                                }
                                else
                                {
                                    ExcludeAllWaterHeatingOptionsExcept(ref fExcludeCombi2);
                                }
                            }
                            else
                            {
                                if (objHeatingValues.fCombi[2])
                                {
                                    fExcludeCombi2 = false;
                                    if (objHeatingValues.fStorageCombi[2])
                                    {
                                        fExcludeStorageCombi2 = false;
                                    }
                                }
                                else
                                {
                                    if (objHeatingValues.intPrimaryHeatingGroup[2] == 4 || objHeatingValues.intPrimaryHeatingGroup[2] == 6)  // Boiler with rads or boiler with UFH
                                    {
                                        if (mainHeatType2_2 == "Gas")
                                        {
                                            fExcludeGasBackBoiler2 = false;
                                        }
                                    }
                                    else if (objHeatingValues.intPrimaryHeatingGroup[2] == 5)   // Warm air heater
                                    {
                                        if (!SAP2009.IsMH_HeatPumpDrySystem(mainHeatType3_2))
                                        {
                                            fExcludeWarmAirCirculator2 = false;
                                        }
                                    }
                                }
                            }
                        }

                        // Mirrors the system-1 group rule, but sets fExcludeMain2 for the second
                        // system's group and heating types.
                        if (objHeatingValues.intPrimaryHeatingGroup[2] == 3    // Older traditional gas/oil
                            || objHeatingValues.intPrimaryHeatingGroup[2] == 4 // Boiler with rads
                            || (objHeatingValues.intPrimaryHeatingGroup[2] == 5 && !SAP2009.IsMH_HeatPumpDrySystem(mainHeatType3_2)) // warm air but not heat pump
                            || (objHeatingValues.intPrimaryHeatingGroup[2] == 6 && !SAP2009.IsMH_Boiler(mainHeatType4_2)) // Can't be gas powered OS boiler 
                            || (objHeatingValues.intPrimaryHeatingGroup[2] == 7)) // any storage heater
                        {
                            fExcludeMain2 = true;
                        }
                    }
                }

                // allow both cogeneration types as we can't yet differentiate
                if (boilerType == "Product Database (Micro-Cogeneration)")
                {
                    // Tests system 1's boiler type, and only when a second system exists. It
                    // re-enables the cogeneration or heat-pump row that a system-2 ExcludeAll call
                    // may have switched off.
                    fExcludeCogen = false;
                }
                else if (boilerType == "Product Database (Heat Pumps)")  // enable secondary heat pump hw option
                {
                    fExcludeHeatPump = false;
                }
            }

            // A secondary heater re-enables one option only. The back-boiler row is chosen when
            // secondary type 2 contains "back boiler" (case-sensitive); otherwise the general
            // secondary row is chosen.
            if (secondaryHeatType1 != "None")
            {
                if (secondaryHeatType2.Contains("back boiler"))
                {
                    fExcludeSecondaryBackBoiler = false;
                }
                else
                {
                    fExcludeSecondary = false;
                }
            }

            // 3. Adjust water heating options according the flags we have just set
            if (fExcludeNone)
            {
                // Each value passes through q.sqlText before being appended, and every condition
                // is joined with AND. A row therefore survives only if no set flag matches it.
                strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("None");
            }
            if (fExcludeMain)
            {
                strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From main heating system");
            }

            if (fExcludeCombi) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From combi boiler");
            if (fExcludeStorageCombi) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From storage combi boiler");
            if (fExcludeCPSU) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From CPSU");
            if (fExcludeElectricCPSU) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From electric CPSU");
            if (fExcludeThermalStore) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From thermal store");
            if (fExcludeCogen) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From micro-cogeneration");
            if (fExcludeHeatPump) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From heat pump");
            if (fExcludeCommunityScheme) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From community scheme");
            // This filters on SubCategory, not WaterHeatingType, so every row in the circulator
            // subcategory goes at once.
            if (fExcludeWarmAirCirculator) strWhere = strWhere + " AND SubCategory <> " + q.sqlText("From circulator");
            if (fExcludeGasBackBoiler) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From gas back boiler");

            // 2nd System
            if (fExcludeSystem2)
            {
                // With the second system excluded, a single Category condition drops every
                // second-system row, and the per-option system-2 flags are ignored.
                strWhere = strWhere + " AND Category <> " + q.sqlText("From main heating system (second)");
            }
            else
            {
                if (fExcludeMain2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From main heating system (second)");
                if (fExcludeCombi2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From combi boiler (second)");
                if (fExcludeStorageCombi2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From storage combi boiler (second)");
                if (fExcludeCPSU2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From CPSU (second)");
                if (fExcludeElectricCPSU2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From electric CPSU (second)");
                if (fExcludeThermalStore2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From thermal store (second)");
                if (fExcludeCogen2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From micro-cogeneration (second)");
                if (fExcludeHeatPump2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From heat pump (second)");
                // As for system 1, the circulator row is matched by SubCategory.
                if (fExcludeWarmAirCirculator2)
                    strWhere = strWhere + " AND SubCategory <> " + q.sqlText("From circulator (second)");
                if (fExcludeGasBackBoiler2)
                    strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From gas back boiler (second)");
            }
                
            // Secondary
            if (fExcludeSecondary) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From secondary heating system");
            if (fExcludeSecondaryBackBoiler) strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("From gas back boiler (secondary)");

            // Other
            if (fExcludeImmersion)
            {
                // When immersion is excluded, the whole category goes. Otherwise the tariff
                // decides: "7-hour" or "10-hour" drops the plain "Electric immersion" row and
                // keeps single and dual, while any other tariff drops single and dual and keeps
                // the plain row.
                strWhere = strWhere + " AND Category <> " + q.sqlText("Electric immersion");
            }
            else if (strElecTariff == "7-hour" || strElecTariff == "10-hour")
            {
                strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("Electric immersion");
            }
            else
            {
                strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("Electric single immersion");
                strWhere = strWhere + " AND WaterHeatingType <> " + q.sqlText("Electric dual immersion");
            }
            if (fExcludeInstantaneous)
            {
                strWhere = strWhere + " AND Category <> " + q.sqlText("Instantaneous");
            }
            if (fExcludeBoilerCirculator)
            {
                strWhere = strWhere + " AND Category <> " + q.sqlText("Boiler/circulator for water heating only");
            }
            if (fExcludeRangeCooker)
            {
                strWhere = strWhere + " AND Category <> " + q.sqlText("Range cooker with boiler for water heating only");
            }
            if (fExcludeCommunityDHW)
            {
                strWhere = strWhere + " AND Category <> " + q.sqlText("Community scheme - hot water only");
            }

            // The four parts are joined with single spaces, giving for example "... WHERE
            // ExcludeRDSAP = 0 AND WaterHeatingType <> ... ORDER BY [Order]".
            strSQL = strSelect + " " + strFrom + " " + strWhere + " " + strOrderBy;
            // Refills the water-heating list from the query. The label is passed along with the
            // list and is handled inside FillListDB.
            q.FillListDB(ref this.WaterHeatingType, strSQL, ref this.lblWaterHeatingType);
            // Reapplies the text saved at the start, so the user's choice survives the refresh
            // when it is still offered.
            SAP2005General.SetCBText(ref this.WaterHeatingType, strHW);

        }

        /// <summary>
        /// Rebinds the shared objHeatingControls holder to the first system's controls when
        /// intInstance is 1, and to the "_2" controls for any other value. Both branches assign the
        /// same set of members, so no member is left pointing at the other instance. Code that
        /// works through the holder then acts on the chosen system.
        /// </summary>
        private void SelectMainHeatingSystem(int intInstance)
        {
            if (intInstance == 1)
            {
                objHeatingControls.tlpBoilerDatabase = tlpBoilerDatabase;
                objHeatingControls.tlpBoilerList = tlpBoilerList;
                objHeatingControls.tlpMainHeatingOptions = tlpMainHeatingOptions;
                objHeatingControls.cbPrimaryHeatingType1 = PrimaryHeatingType1;
                objHeatingControls.cbPrimaryHeatingType2 = PrimaryHeatingType2;
                objHeatingControls.cbBoilerSelect = BoilerSelect;
                objHeatingControls.cbBoilerManufacturer = BoilerManufacturer;
                objHeatingControls.cbBoilerModel = BoilerModel;
                objHeatingControls.cbBoilerVersion = BoilerVersion;
                objHeatingControls.cbPrimaryHeatingType3 = PrimaryHeatingType3;
                objHeatingControls.cbPrimaryHeatingType4 = PrimaryHeatingType4;
                objHeatingControls.cbPrimaryHeatingControlType = PrimaryHeatingControlType;
                objHeatingControls.cbFlueType = FlueType;
                objHeatingControls.chkFanAssistedPresent = FanAssistedPresent;
                objHeatingControls.cbPrimaryHeatingEmitterType = PrimaryHeatingEmitterType;


                objHeatingControls.lblPrimaryHeatingType1 = lblPrimaryHeatingType1;
                objHeatingControls.lblPrimaryHeatingType2 = lblPrimaryHeatingType2;
                objHeatingControls.lblBoilerSelect = lblBoilerSelect;
                objHeatingControls.lblBoilerManufacturer = lblBoilerManufacturer;
                objHeatingControls.lblBoilerModel = lblBoilerModel;
                objHeatingControls.lblBoilerVersion = lblBoilerVersion;
                objHeatingControls.lblFlueType = lblFlueType;
                objHeatingControls.lblFanAssistedPresent = lblFanAssistedPresent;
                objHeatingControls.lblPrimaryHeatingEmitterType = lblPrimaryHeatingEmitterType;
            }
            else
            {
                objHeatingControls.tlpBoilerDatabase = tlpBoilerDatabase_2;
                objHeatingControls.tlpBoilerList = tlpBoilerList_2;
                objHeatingControls.tlpMainHeatingOptions = tlpMainHeatingOptions_2;
                objHeatingControls.cbPrimaryHeatingType1 = PrimaryHeatingType1_2;
                objHeatingControls.cbPrimaryHeatingType2 = PrimaryHeatingType2_2;
                objHeatingControls.cbBoilerSelect = BoilerSelect_2;
                objHeatingControls.cbBoilerManufacturer = BoilerManufacturer_2;
                objHeatingControls.cbBoilerModel = BoilerModel_2;
                objHeatingControls.cbBoilerVersion = BoilerVersion_2;
                objHeatingControls.cbPrimaryHeatingType3 = PrimaryHeatingType3_2;
                objHeatingControls.cbPrimaryHeatingType4 = PrimaryHeatingType4_2;
                objHeatingControls.cbPrimaryHeatingControlType = PrimaryHeatingControlType_2;
                objHeatingControls.cbFlueType = FlueType_2;
                objHeatingControls.chkFanAssistedPresent = FanAssistedPresent_2;
                objHeatingControls.cbPrimaryHeatingEmitterType = PrimaryHeatingEmitterType_2;

                objHeatingControls.lblPrimaryHeatingType1 = lblPrimaryHeatingType1_2;
                objHeatingControls.lblPrimaryHeatingType2 = lblPrimaryHeatingType2_2;
                objHeatingControls.lblBoilerSelect = lblBoilerSelect_2;
                objHeatingControls.lblBoilerManufacturer = lblBoilerManufacturer_2;
                objHeatingControls.lblBoilerModel = lblBoilerModel_2;
                objHeatingControls.lblBoilerVersion = lblBoilerVersion_2;
                objHeatingControls.lblFlueType = lblFlueType_2;
                objHeatingControls.lblFanAssistedPresent = lblFanAssistedPresent_2;
                objHeatingControls.lblPrimaryHeatingEmitterType = lblPrimaryHeatingEmitterType_2;
            }
        }

        /// <summary>
        /// Fills the control-type list for the heating group stored at objHeatingValues index
        /// intInstance. The list filled is whichever one objHeatingControls currently holds, so
        /// SelectMainHeatingSystem must run first with the same instance, or one system's controls
        /// would be loaded into the other's box.
        /// </summary>
        private void RefreshMainHeatingControls(int intInstance)
        {
            SAP2005SqlInterface q = new SAP2005SqlInterface();
            string strSQL = "";

            strSQL = strSQL + "SELECT DISTINCT ControlType, ControlOrder ";
            strSQL = strSQL + "FROM [SAP_HeatingSystemControls] ";
            strSQL = strSQL + "WHERE (";
            // The group number is concatenated straight into the SQL. For example, group 4 gives
            // "WHERE ([Group] = 4 AND ExcludeRDSAP = 0) ORDER BY ControlOrder".
            strSQL = strSQL + "[Group] = " + objHeatingValues.intPrimaryHeatingGroup[intInstance] + " AND ";
            strSQL = strSQL + "ExcludeRDSAP = 0";
            strSQL = strSQL + ") ";
            strSQL = strSQL + "ORDER BY ControlOrder";

            // DISTINCT applies to the ControlType and ControlOrder pair, so a type appearing with
            // two orders would be listed twice. This overload is given no label.
            q.FillListDB(ref this.objHeatingControls.cbPrimaryHeatingControlType, strSQL);
        }
    }
}
