/*
 * Keeps one user's preferences in memory and stores them in the [User Settings] table, one row per
 * setting, keyed by setting name and the current user's code. The preferences are integer column
 * values, ranking and display switches, an appraisal end year and a support address. The
 * constructor runs LoadUserSettings, which reads each setting through GetUserSettingValue and
 * fills the backing fields, applying defaults to some empty results. Getters return the fields,
 * and most column getters replace 0 with a default. Every setter first writes the new text through
 * SetUserSettingValue, which inserts or updates the row, and then changes the field.
 * SystemSettings.CurrentUser has to identify the user before any read or write.
 */
namespace Lifespan.Core
{
    using System;
    using System.IO;
    using System.Windows.Forms;

    /// <summary>
    /// An instance holds what was loaded when it was built plus its own later assignments. Changes
    /// made through another instance, or directly in the table, are not picked up until a new
    /// instance is created.
    /// </summary>
    public class SystemUserSettings
    {
        /// <summary>
        /// Holds a year, not a count of years. When nothing is stored, LoadUserSettings sets it to
        /// today's year plus 30, so a load in year N gives N + 30.
        /// </summary>
        private int _PropertyAppraisalEndYears;
        /// <summary>
        /// The int fields from here down hold column values exactly as loaded or assigned. A field
        /// value of 0 is what makes the matching getter return its default instead.
        /// </summary>
        private int _AddressListColumn1;
        private int _AddressListColumn2;
        private int _AddressListColumn3;
        private int _AddressListColumn4;
        private int _PropertySummaryAttributeListColumn1;
        private int _PropertySummaryAttributeListColumn2;
        private int _PropertySummaryPlannedMaintenanceListColumn1;
        private int _PropertySummaryPlannedMaintenanceListColumn2;
        private int _PropertySummaryPlannedMaintenanceListColumn3;
        private int _PropertySummaryPlannedMaintenanceListColumn4;
        private int _PropertyAttributeListColumn1;
        private int _PropertyAttributeListColumn2;
        private int _PlannedMaintenanceColumn1;
        private int _PlannedMaintenanceColumn2;
        private int _PlannedMaintenanceColumn3;
        private int _PlannedMaintenanceColumn4;
        private int _PlannedMaintenanceColumn5;
        private int _PlannedMaintenanceColumn6;
        private int _PlannedMaintenanceColumn7;
        private int _PlannedMaintenanceColumn8;
        private int _PlannedMaintenanceDataColumn1;
        private int _PlannedMaintenanceDataColumn2;
        private int _PlannedMaintenanceDataColumn3;
        private int _PlannedMaintenanceDataColumn4;
        private int _PlannedMaintenanceDataColumn5;
        private int _PlannedMaintenanceDataColumn6;
        private int _PlannedMaintenanceDataColumn7;
        private int _AsbestosHeaderColumn1;
        private int _AsbestosHeaderColumn2;
        private int _AsbestosHeaderColumn3;
        private int _AsbestosHeaderColumn4;
        private int _AsbestosHeaderColumn5;
        private int _AsbestosHeaderColumn6;
        private int _ApplianceColumn1;
        private int _ApplianceColumn2;
        private int _ApplianceColumn3;
        private int _ApplianceColumn4;
        private int _ApplianceColumn5;
        private int _ApplianceColumn6;
        private int _ApplianceColumn7;
        private int _FireHeaderColumn1;
        private int _FireHeaderColumn2;
        private int _FireHeaderColumn3;
        /// <summary>
        /// These two fields sit among the FireHeaderColumn fields but are stored under their own
        /// keys, "columnHeader2" and "columnHeader3", spelled exactly that way.
        /// </summary>
        private int _columnHeader2;
        private int _columnHeader3;
        private int _FireHeaderColumn4;
        private int _FireHeaderColumn5;
        private int _FireHeaderColumn6;
        private int _FireHeaderColumn7;
        private int _FireHeaderColumn8;
        private int _FireHeaderColumn9;
        private int _FireHeaderColumn10;
        private int _FireHeaderColumn11;
        private int _FireHeaderColumn12;
        private int _FireHeaderColumn13;
        private int _FireHeaderColumn14;
        private int _FireHeaderColumn15;
        private int _FireHeaderColumn16;
        private int _FireHeaderColumn17;
        private int _FireHeaderColumn18;
        private int _FireHeaderColumn19;
        private int _FireHeaderColumn20;
        private int _FireHeaderColumn21;
        private int _FireHeaderColumn22;
        private int _FireHeaderColumn23;
        private int _FireHeaderColumn24;
        private int _FireHeaderColumn25;
        private int _FireHeaderColumn26;
        private int _FireHeaderColumn27;
        private int _FireHeaderColumn28;
        private int _FireHeaderColumn29;
        private int _WaterSampleListColumn1;
        private int _WaterSampleListColumn2;
        private int _WaterSampleListColumn3;
        private int _WaterSampleListColumn4;
        private int _WaterSampleListColumn5;
        private int _WaterSampleListColumn6;
        private int _WaterSampleListColumn7;
        private int _WaterMeasureListColumn1;
        private int _WaterMeasureListColumn2;
        private int _WaterMeasureListColumn3;
        private int _WaterMeasureListColumn4;
        private int _WaterMeasureListColumn5;
        private int _WaterMeasureListColumn6;
        private int _WaterMeasureListColumn7;
        private int _WaterEventListColumn1;
        private int _WaterEventListColumn2;
        private int _WaterEventListColumn3;
        private int _WaterEventListColumn4;
        private int _WaterEventListColumn5;
        /// <summary>
        /// Of the seven bool fields, five (the three ranking switches, AutoRank and
        /// ShowReviewNotificationsOnStartup) become true when their stored text is empty.
        /// SummaryWindowHidden and ClassicSearch take whatever ConvertAdapter.ToBoolean makes of
        /// the text.
        /// </summary>
        private bool _SummaryWindowHidden;
        private bool _ClassicSearch;
        private bool _ShowReviewNotificationsOnStartup;
        private bool _PropertyAppraisalInvestmentRanking;
        private bool _PropertyAppraisalStandardRanking;
        private bool _PropertyAppraisalRdSAPRanking;
        private bool _AutoRank;
        /// <summary>
        /// Kept as raw text. GetUserSettingValue returns string.Empty rather than null when a read
        /// fails, so in that case this starts out empty.
        /// </summary>
        private string _SupportEmail;
        /// <summary>
        /// Static, so one IniFile for SYSTEM.INI in the application's startup folder is shared by
        /// all instances and is built when the type is first used.
        /// </summary>
        private static Lifespan.Common.IniFile systemfile = new Lifespan.Common.IniFile(Path.Combine(Application.StartupPath, "SYSTEM.INI"));
        /// <summary>
        /// Each instance gets its own object from Utilities.CreateSqlServer, and every read and
        /// write in this class goes through it.
        /// </summary>
        private Lifespan.Common.SQLServer server = Utilities.CreateSqlServer();

        /// <summary>
        /// All loading happens here, so creating an instance costs about a hundred separate
        /// queries, one per setting. SystemSettings.CurrentUser must already be set, or each read
        /// ends in the empty-string fallback and the defaults apply.
        /// </summary>
        public SystemUserSettings()
        {
            this.LoadUserSettings();
        }

        /// <summary>
        /// Stored as the text that bool.ToString gives, "True" or "False", and turned back by
        /// ConvertAdapter.ToBoolean on load. Empty stored text loads as true.
        /// </summary>
        public bool AutoRank
        {
            get
            {
                return this._AutoRank;
            }
            set
            {
                // The database write comes first, and SetUserSettingValue swallows any error.
                // After a failed write the field still changes, so this instance disagrees with
                // the table until a new one is built.
                this.SetUserSettingValue("AutoRank", value.ToString());
                this._AutoRank = value;
            }
        }

        /// <summary>
        /// Returns the loaded or assigned int unchanged. Unlike the column getters it has no zero
        /// fallback, so 0 or a negative number comes straight back.
        /// </summary>
        public int PropertyAppraisalEndYears
        {
            get
            {
                return this._PropertyAppraisalEndYears;
            }
            set
            {
                // Assigning N stores N's decimal text under "PropertyAppraisalEndYears". From then
                // on LoadUserSettings uses that stored value instead of computing today's year
                // plus 30.
                this.SetUserSettingValue("PropertyAppraisalEndYears", value.ToString());
                this._PropertyAppraisalEndYears = value;
            }
        }

        /// <summary>
        /// One of three appraisal ranking switches. All three start as true when their stored text
        /// is empty, and each is saved under its own key.
        /// </summary>
        public bool PropertyAppraisalRdSAPRanking
        {
            get
            {
                return this._PropertyAppraisalRdSAPRanking;
            }
            set
            {
                // Writes "True" or "False" to this user's row before updating the field, so the
                // table already holds the new value when the assignment returns, unless the write
                // failed silently.
                this.SetUserSettingValue("PropertyAppraisalRdSAPRanking", value.ToString());
                this._PropertyAppraisalRdSAPRanking = value;
            }
        }

        /// <summary>
        /// Same rule as the RdSAP switch: empty stored text loads as true, and anything else goes
        /// through ConvertAdapter.ToBoolean.
        /// </summary>
        public bool PropertyAppraisalStandardRanking
        {
            get
            {
                return this._PropertyAppraisalStandardRanking;
            }
            set
            {
                this.SetUserSettingValue("PropertyAppraisalStandardRanking", value.ToString());
                this._PropertyAppraisalStandardRanking = value;
            }
        }

        /// <summary>
        /// This is the first setting LoadUserSettings reads. Like the other two ranking switches,
        /// empty storage means enabled.
        /// </summary>
        public bool PropertyAppraisalInvestmentRanking
        {
            get
            {
                return this._PropertyAppraisalInvestmentRanking;
            }
            set
            {
                // Each assignment runs a select and then an insert or update, even when the new
                // value equals the current field.
                this.SetUserSettingValue("PropertyAppraisalInvestmentRanking", value.ToString());
                this._PropertyAppraisalInvestmentRanking = value;
            }
        }

        /// <summary>
        /// A field of 0 reads as 80. Assigning 0 therefore writes "0" to the table, but this getter
        /// returns 80 straight afterwards and again after the next load.
        /// </summary>
        public int AddressListColumn1
        {
            get
            {
                // Only exactly 0 is replaced. A stored -5 comes back as -5, and a stored 120 as
                // 120.
                if (this._AddressListColumn1 == 0)
                {
                    return 80;
                }
                return this._AddressListColumn1;
            }
            set
            {
                this.SetUserSettingValue("AddressListColumn1", value.ToString());
                this._AddressListColumn1 = value;
            }
        }

        /// <summary>
        /// Same fallback as column 1: a loaded 0 gives 80, and a loaded 95 gives 95.
        /// </summary>
        public int AddressListColumn2
        {
            get
            {
                if (this._AddressListColumn2 == 0)
                {
                    return 80;
                }
                return this._AddressListColumn2;
            }
            set
            {
                this.SetUserSettingValue("AddressListColumn2", value.ToString());
                this._AddressListColumn2 = value;
            }
        }

        /// <summary>
        /// Assigning 150 stores "150" under "AddressListColumn3", and the getter then returns 150.
        /// </summary>
        public int AddressListColumn3
        {
            get
            {
                if (this._AddressListColumn3 == 0)
                {
                    return 80;
                }
                return this._AddressListColumn3;
            }
            set
            {
                this.SetUserSettingValue("AddressListColumn3", value.ToString());
                this._AddressListColumn3 = value;
            }
        }

        /// <summary>
        /// The key string used by the setter and by LoadUserSettings must match exactly. Here both
        /// use "AddressListColumn4", and renaming it in only one place would stop the stored row
        /// being read back.
        /// </summary>
        public int AddressListColumn4
        {
            get
            {
                if (this._AddressListColumn4 == 0)
                {
                    return 80;
                }
                return this._AddressListColumn4;
            }
            set
            {
                this.SetUserSettingValue("AddressListColumn4", value.ToString());
                this._AddressListColumn4 = value;
            }
        }

        /// <summary>
        /// Returns 80 when the field is 0. A nonzero stored value such as 60 is returned unchanged.
        /// </summary>
        public int PropertySummaryAttributeListColumn1
        {
            get
            {
                if (this._PropertySummaryAttributeListColumn1 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryAttributeListColumn1;
            }
            set
            {
                // The row is keyed by this name plus SystemSettings.CurrentUser.Code, so another
                // user's value for the same key is left untouched.
                this.SetUserSettingValue("PropertySummaryAttributeListColumn1", value.ToString());
                this._PropertySummaryAttributeListColumn1 = value;
            }
        }

        /// <summary>
        /// Second of the two values in this group, with the same 80 fallback as the first.
        /// </summary>
        public int PropertySummaryAttributeListColumn2
        {
            get
            {
                if (this._PropertySummaryAttributeListColumn2 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryAttributeListColumn2;
            }
            set
            {
                this.SetUserSettingValue("PropertySummaryAttributeListColumn2", value.ToString());
                this._PropertySummaryAttributeListColumn2 = value;
            }
        }

        /// <summary>
        /// First of four values for this list. Each is stored under its own key, and each reads 80
        /// when its field is 0.
        /// </summary>
        public int PropertySummaryPlannedMaintenanceListColumn1
        {
            get
            {
                if (this._PropertySummaryPlannedMaintenanceListColumn1 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryPlannedMaintenanceListColumn1;
            }
            set
            {
                // The int is stored as text, and ConvertAdapter.ToInt32 reverses it on the next
                // load, so "110" comes back as 110.
                this.SetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn1", value.ToString());
                this._PropertySummaryPlannedMaintenanceListColumn1 = value;
            }
        }

        /// <summary>
        /// A loaded 0 reads as 80. Any other loaded int, including a negative one, is returned as
        /// stored.
        /// </summary>
        public int PropertySummaryPlannedMaintenanceListColumn2
        {
            get
            {
                if (this._PropertySummaryPlannedMaintenanceListColumn2 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryPlannedMaintenanceListColumn2;
            }
            set
            {
                this.SetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn2", value.ToString());
                this._PropertySummaryPlannedMaintenanceListColumn2 = value;
            }
        }

        /// <summary>
        /// Assigning 0 does bring reads back to the default, because the getter maps 0 to 80, but
        /// the row keeps the text "0".
        /// </summary>
        public int PropertySummaryPlannedMaintenanceListColumn3
        {
            get
            {
                if (this._PropertySummaryPlannedMaintenanceListColumn3 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryPlannedMaintenanceListColumn3;
            }
            set
            {
                this.SetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn3", value.ToString());
                this._PropertySummaryPlannedMaintenanceListColumn3 = value;
            }
        }

        /// <summary>
        /// Last of the four. Its key is the property name, unchanged.
        /// </summary>
        public int PropertySummaryPlannedMaintenanceListColumn4
        {
            get
            {
                if (this._PropertySummaryPlannedMaintenanceListColumn4 == 0)
                {
                    return 80;
                }
                return this._PropertySummaryPlannedMaintenanceListColumn4;
            }
            set
            {
                this.SetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn4", value.ToString());
                this._PropertySummaryPlannedMaintenanceListColumn4 = value;
            }
        }

        /// <summary>
        /// Same 80 fallback. The field starts as whatever LoadUserSettings converted from this
        /// user's stored text.
        /// </summary>
        public int PropertyAttributeListColumn1
        {
            get
            {
                if (this._PropertyAttributeListColumn1 == 0)
                {
                    return 80;
                }
                return this._PropertyAttributeListColumn1;
            }
            set
            {
                this.SetUserSettingValue("PropertyAttributeListColumn1", value.ToString());
                this._PropertyAttributeListColumn1 = value;
            }
        }

        /// <summary>
        /// Paired with column 1 above, and both read 80 when 0.
        /// </summary>
        public int PropertyAttributeListColumn2
        {
            get
            {
                if (this._PropertyAttributeListColumn2 == 0)
                {
                    return 80;
                }
                return this._PropertyAttributeListColumn2;
            }
            set
            {
                this.SetUserSettingValue("PropertyAttributeListColumn2", value.ToString());
                this._PropertyAttributeListColumn2 = value;
            }
        }

        /// <summary>
        /// Columns 1 to 5 of this group default to 80. Columns 6 to 8, declared further down, use
        /// 0x30 and 40 instead.
        /// </summary>
        public int PlannedMaintenanceColumn1
        {
            get
            {
                if (this._PlannedMaintenanceColumn1 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceColumn1;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn1", value.ToString());
                this._PlannedMaintenanceColumn1 = value;
            }
        }

        /// <summary>
        /// A loaded 0 reads as 80 here, and a loaded 200 stays 200.
        /// </summary>
        public int PlannedMaintenanceColumn2
        {
            get
            {
                if (this._PlannedMaintenanceColumn2 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceColumn2;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn2", value.ToString());
                this._PlannedMaintenanceColumn2 = value;
            }
        }

        /// <summary>
        /// Code inside this class that reads the field directly gets the raw value. Only the getter
        /// applies the 80 fallback.
        /// </summary>
        public int PlannedMaintenanceColumn3
        {
            get
            {
                if (this._PlannedMaintenanceColumn3 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceColumn3;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn3", value.ToString());
                this._PlannedMaintenanceColumn3 = value;
            }
        }

        /// <summary>
        /// Assigning 0 and then reading the property gives 80, not 0.
        /// </summary>
        public int PlannedMaintenanceColumn4
        {
            get
            {
                if (this._PlannedMaintenanceColumn4 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceColumn4;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn4", value.ToString());
                this._PlannedMaintenanceColumn4 = value;
            }
        }

        /// <summary>
        /// Column 5 is the last of this group with the 80 default.
        /// </summary>
        public int PlannedMaintenanceColumn5
        {
            get
            {
                if (this._PlannedMaintenanceColumn5 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceColumn5;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn5", value.ToString());
                this._PlannedMaintenanceColumn5 = value;
            }
        }

        /// <summary>
        /// Seven data columns, 1 to 7, each with the 80 fallback and each under its own key.
        /// </summary>
        public int PlannedMaintenanceDataColumn1
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn1 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn1;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn1", value.ToString());
                this._PlannedMaintenanceDataColumn1 = value;
            }
        }

        /// <summary>
        /// Stored text "70" loads as 70 and is returned as 70. A field of 0 reads as 80.
        /// </summary>
        public int PlannedMaintenanceDataColumn2
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn2 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn2;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn2", value.ToString());
                this._PlannedMaintenanceDataColumn2 = value;
            }
        }

        /// <summary>
        /// Setting this persists before the field changes, so a failed write still leaves the new
        /// value in memory for this instance.
        /// </summary>
        public int PlannedMaintenanceDataColumn3
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn3 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn3;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn3", value.ToString());
                this._PlannedMaintenanceDataColumn3 = value;
            }
        }

        /// <summary>
        /// Same 0-to-80 rule as the other data columns.
        /// </summary>
        public int PlannedMaintenanceDataColumn4
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn4 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn4;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn4", value.ToString());
                this._PlannedMaintenanceDataColumn4 = value;
            }
        }

        /// <summary>
        /// Assigning 130 writes "130" under "PlannedMaintenanceDataColumn5" and reads back as 130.
        /// </summary>
        public int PlannedMaintenanceDataColumn5
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn5 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn5;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn5", value.ToString());
                this._PlannedMaintenanceDataColumn5 = value;
            }
        }

        /// <summary>
        /// A negative value is not clamped. Only 0 is swapped for 80.
        /// </summary>
        public int PlannedMaintenanceDataColumn6
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn6 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn6;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn6", value.ToString());
                this._PlannedMaintenanceDataColumn6 = value;
            }
        }

        /// <summary>
        /// Last of the seven data columns.
        /// </summary>
        public int PlannedMaintenanceDataColumn7
        {
            get
            {
                if (this._PlannedMaintenanceDataColumn7 == 0)
                {
                    return 80;
                }
                return this._PlannedMaintenanceDataColumn7;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceDataColumn7", value.ToString());
                this._PlannedMaintenanceDataColumn7 = value;
            }
        }

        /// <summary>
        /// The default differs from its neighbours: a field of 0 reads as 0x30, which is 48 in
        /// decimal, not 80.
        /// </summary>
        public int PlannedMaintenanceColumn6
        {
            get
            {
                if (this._PlannedMaintenanceColumn6 == 0)
                {
                    return 0x30;
                }
                return this._PlannedMaintenanceColumn6;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn6", value.ToString());
                this._PlannedMaintenanceColumn6 = value;
            }
        }

        /// <summary>
        /// Returns 40 rather than 80 when the field is 0. A stored 75 is returned as 75.
        /// </summary>
        public int PlannedMaintenanceColumn7
        {
            get
            {
                if (this._PlannedMaintenanceColumn7 == 0)
                {
                    return 40;
                }
                return this._PlannedMaintenanceColumn7;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn7", value.ToString());
                this._PlannedMaintenanceColumn7 = value;
            }
        }

        /// <summary>
        /// Shares the default of 40 with column 7, so assigning 0 here makes it read 40.
        /// </summary>
        public int PlannedMaintenanceColumn8
        {
            get
            {
                if (this._PlannedMaintenanceColumn8 == 0)
                {
                    return 40;
                }
                return this._PlannedMaintenanceColumn8;
            }
            set
            {
                this.SetUserSettingValue("PlannedMaintenanceColumn8", value.ToString());
                this._PlannedMaintenanceColumn8 = value;
            }
        }

        /// <summary>
        /// Six values, 1 to 6, each falling back to 80 when 0.
        /// </summary>
        public int AsbestosHeaderColumn1
        {
            get
            {
                if (this._AsbestosHeaderColumn1 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn1;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn1", value.ToString());
                this._AsbestosHeaderColumn1 = value;
            }
        }

        /// <summary>
        /// A loaded 0 gives 80, and a loaded 90 gives 90.
        /// </summary>
        public int AsbestosHeaderColumn2
        {
            get
            {
                if (this._AsbestosHeaderColumn2 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn2;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn2", value.ToString());
                this._AsbestosHeaderColumn2 = value;
            }
        }

        /// <summary>
        /// Stored under "AsbestosHeaderColumn3" as decimal text.
        /// </summary>
        public int AsbestosHeaderColumn3
        {
            get
            {
                if (this._AsbestosHeaderColumn3 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn3;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn3", value.ToString());
                this._AsbestosHeaderColumn3 = value;
            }
        }

        /// <summary>
        /// Assigning 0 stores "0", yet the property still reads 80.
        /// </summary>
        public int AsbestosHeaderColumn4
        {
            get
            {
                if (this._AsbestosHeaderColumn4 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn4;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn4", value.ToString());
                this._AsbestosHeaderColumn4 = value;
            }
        }

        /// <summary>
        /// Same fallback as the rest of this group.
        /// </summary>
        public int AsbestosHeaderColumn5
        {
            get
            {
                if (this._AsbestosHeaderColumn5 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn5;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn5", value.ToString());
                this._AsbestosHeaderColumn5 = value;
            }
        }

        /// <summary>
        /// Last of the six values in this group.
        /// </summary>
        public int AsbestosHeaderColumn6
        {
            get
            {
                if (this._AsbestosHeaderColumn6 == 0)
                {
                    return 80;
                }
                return this._AsbestosHeaderColumn6;
            }
            set
            {
                this.SetUserSettingValue("AsbestosHeaderColumn6", value.ToString());
                this._AsbestosHeaderColumn6 = value;
            }
        }

        /// <summary>
        /// Seven values, each stored under its property name and each reading 80 when 0.
        /// </summary>
        public int ApplianceColumn1
        {
            get
            {
                if (this._ApplianceColumn1 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn1;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn1", value.ToString());
                this._ApplianceColumn1 = value;
            }
        }

        /// <summary>
        /// Assigning 65 stores "65", and this getter returns 65 from then on.
        /// </summary>
        public int ApplianceColumn2
        {
            get
            {
                if (this._ApplianceColumn2 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn2;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn2", value.ToString());
                this._ApplianceColumn2 = value;
            }
        }

        /// <summary>
        /// Only an exact 0 triggers the 80 fallback.
        /// </summary>
        public int ApplianceColumn3
        {
            get
            {
                if (this._ApplianceColumn3 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn3;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn3", value.ToString());
                this._ApplianceColumn3 = value;
            }
        }

        /// <summary>
        /// The setter writes even when the value is unchanged, at the cost of a select plus an
        /// update.
        /// </summary>
        public int ApplianceColumn4
        {
            get
            {
                if (this._ApplianceColumn4 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn4;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn4", value.ToString());
                this._ApplianceColumn4 = value;
            }
        }

        /// <summary>
        /// Same 0-to-80 rule as columns 1 to 4.
        /// </summary>
        public int ApplianceColumn5
        {
            get
            {
                if (this._ApplianceColumn5 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn5;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn5", value.ToString());
                this._ApplianceColumn5 = value;
            }
        }

        /// <summary>
        /// Stored text that ConvertAdapter.ToInt32 turns into 0 also ends up reading 80.
        /// </summary>
        public int ApplianceColumn6
        {
            get
            {
                if (this._ApplianceColumn6 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn6;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn6", value.ToString());
                this._ApplianceColumn6 = value;
            }
        }

        /// <summary>
        /// Last of the seven values in this group.
        /// </summary>
        public int ApplianceColumn7
        {
            get
            {
                if (this._ApplianceColumn7 == 0)
                {
                    return 80;
                }
                return this._ApplianceColumn7;
            }
            set
            {
                this.SetUserSettingValue("ApplianceColumn7", value.ToString());
                this._ApplianceColumn7 = value;
            }
        }

        /// <summary>
        /// Fire columns 1 to 3 come before columnHeader2 and columnHeader3, and the numbered ones
        /// resume at 4. All of them share the 80 fallback.
        /// </summary>
        public int FireHeaderColumn1
        {
            get
            {
                if (this._FireHeaderColumn1 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn1;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn1", value.ToString());
                this._FireHeaderColumn1 = value;
            }
        }

        public int FireHeaderColumn2
        {
            get
            {
                if (this._FireHeaderColumn2 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn2;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn2", value.ToString());
                this._FireHeaderColumn2 = value;
            }
        }

        public int FireHeaderColumn3
        {
            get
            {
                if (this._FireHeaderColumn3 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn3;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn3", value.ToString());
                this._FireHeaderColumn3 = value;
            }
        }

        /// <summary>
        /// Uses the key "columnHeader2", spelled exactly that way in both this setter and
        /// LoadUserSettings, and follows the same 0-to-80 rule as its neighbours.
        /// </summary>
        public int columnHeader2
        {
            get
            {
                if (this._columnHeader2 == 0)
                {
                    return 80;
                }
                return this._columnHeader2;
            }
            set
            {
                this.SetUserSettingValue("columnHeader2", value.ToString());
                this._columnHeader2 = value;
            }
        }

        /// <summary>
        /// Key "columnHeader3", handled the same way as columnHeader2.
        /// </summary>
        public int columnHeader3
        {
            get
            {
                if (this._columnHeader3 == 0)
                {
                    return 80;
                }
                return this._columnHeader3;
            }
            set
            {
                this.SetUserSettingValue("columnHeader3", value.ToString());
                this._columnHeader3 = value;
            }
        }

        /// <summary>
        /// Fire columns 4 to 29 repeat one pattern: the getter maps 0 to 80, and the setter stores
        /// the decimal text under the matching key.
        /// </summary>
        public int FireHeaderColumn4
        {
            get
            {
                if (this._FireHeaderColumn4 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn4;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn4", value.ToString());
                this._FireHeaderColumn4 = value;
            }
        }

        public int FireHeaderColumn5
        {
            get
            {
                if (this._FireHeaderColumn5 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn5;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn5", value.ToString());
                this._FireHeaderColumn5 = value;
            }
        }

        public int FireHeaderColumn6
        {
            get
            {
                if (this._FireHeaderColumn6 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn6;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn6", value.ToString());
                this._FireHeaderColumn6 = value;
            }
        }

        public int FireHeaderColumn7
        {
            get
            {
                if (this._FireHeaderColumn7 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn7;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn7", value.ToString());
                this._FireHeaderColumn7 = value;
            }
        }

        public int FireHeaderColumn8
        {
            get
            {
                if (this._FireHeaderColumn8 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn8;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn8", value.ToString());
                this._FireHeaderColumn8 = value;
            }
        }

        public int FireHeaderColumn9
        {
            get
            {
                if (this._FireHeaderColumn9 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn9;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn9", value.ToString());
                this._FireHeaderColumn9 = value;
            }
        }

        /// <summary>
        /// Assigning 140 stores "140", and the getter returns 140.
        /// </summary>
        public int FireHeaderColumn10
        {
            get
            {
                if (this._FireHeaderColumn10 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn10;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn10", value.ToString());
                this._FireHeaderColumn10 = value;
            }
        }

        public int FireHeaderColumn11
        {
            get
            {
                if (this._FireHeaderColumn11 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn11;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn11", value.ToString());
                this._FireHeaderColumn11 = value;
            }
        }

        public int FireHeaderColumn12
        {
            get
            {
                if (this._FireHeaderColumn12 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn12;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn12", value.ToString());
                this._FireHeaderColumn12 = value;
            }
        }

        public int FireHeaderColumn13
        {
            get
            {
                if (this._FireHeaderColumn13 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn13;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn13", value.ToString());
                this._FireHeaderColumn13 = value;
            }
        }

        /// <summary>
        /// A field of 0 reads as 80. Other values, including negatives, pass through.
        /// </summary>
        public int FireHeaderColumn14
        {
            get
            {
                if (this._FireHeaderColumn14 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn14;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn14", value.ToString());
                this._FireHeaderColumn14 = value;
            }
        }

        public int FireHeaderColumn15
        {
            get
            {
                if (this._FireHeaderColumn15 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn15;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn15", value.ToString());
                this._FireHeaderColumn15 = value;
            }
        }

        public int FireHeaderColumn16
        {
            get
            {
                if (this._FireHeaderColumn16 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn16;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn16", value.ToString());
                this._FireHeaderColumn16 = value;
            }
        }

        public int FireHeaderColumn17
        {
            get
            {
                if (this._FireHeaderColumn17 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn17;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn17", value.ToString());
                this._FireHeaderColumn17 = value;
            }
        }

        /// <summary>
        /// Changing this key string in the setter alone would leave LoadUserSettings reading a
        /// different row.
        /// </summary>
        public int FireHeaderColumn18
        {
            get
            {
                if (this._FireHeaderColumn18 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn18;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn18", value.ToString());
                this._FireHeaderColumn18 = value;
            }
        }

        public int FireHeaderColumn19
        {
            get
            {
                if (this._FireHeaderColumn19 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn19;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn19", value.ToString());
                this._FireHeaderColumn19 = value;
            }
        }

        public int FireHeaderColumn20
        {
            get
            {
                if (this._FireHeaderColumn20 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn20;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn20", value.ToString());
                this._FireHeaderColumn20 = value;
            }
        }

        public int FireHeaderColumn21
        {
            get
            {
                if (this._FireHeaderColumn21 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn21;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn21", value.ToString());
                this._FireHeaderColumn21 = value;
            }
        }

        /// <summary>
        /// Same fallback. Each assignment also costs two statements against the table.
        /// </summary>
        public int FireHeaderColumn22
        {
            get
            {
                if (this._FireHeaderColumn22 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn22;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn22", value.ToString());
                this._FireHeaderColumn22 = value;
            }
        }

        public int FireHeaderColumn23
        {
            get
            {
                if (this._FireHeaderColumn23 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn23;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn23", value.ToString());
                this._FireHeaderColumn23 = value;
            }
        }

        public int FireHeaderColumn24
        {
            get
            {
                if (this._FireHeaderColumn24 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn24;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn24", value.ToString());
                this._FireHeaderColumn24 = value;
            }
        }

        public int FireHeaderColumn25
        {
            get
            {
                if (this._FireHeaderColumn25 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn25;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn25", value.ToString());
                this._FireHeaderColumn25 = value;
            }
        }

        /// <summary>
        /// A loaded 0 reads as 80, and a loaded 55 reads as 55.
        /// </summary>
        public int FireHeaderColumn26
        {
            get
            {
                if (this._FireHeaderColumn26 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn26;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn26", value.ToString());
                this._FireHeaderColumn26 = value;
            }
        }

        public int FireHeaderColumn27
        {
            get
            {
                if (this._FireHeaderColumn27 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn27;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn27", value.ToString());
                this._FireHeaderColumn27 = value;
            }
        }

        public int FireHeaderColumn28
        {
            get
            {
                if (this._FireHeaderColumn28 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn28;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn28", value.ToString());
                this._FireHeaderColumn28 = value;
            }
        }

        /// <summary>
        /// Last of the numbered fire columns.
        /// </summary>
        public int FireHeaderColumn29
        {
            get
            {
                if (this._FireHeaderColumn29 == 0)
                {
                    return 80;
                }
                return this._FireHeaderColumn29;
            }
            set
            {
                this.SetUserSettingValue("FireHeaderColumn29", value.ToString());
                this._FireHeaderColumn29 = value;
            }
        }

        /// <summary>
        /// Seven values, 1 to 7, each reading 80 when its field is 0.
        /// </summary>
        public int WaterSampleListColumn1
        {
            get
            {
                if (this._WaterSampleListColumn1 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn1;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn1", value.ToString());
                this._WaterSampleListColumn1 = value;
            }
        }

        public int WaterSampleListColumn2
        {
            get
            {
                if (this._WaterSampleListColumn2 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn2;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn2", value.ToString());
                this._WaterSampleListColumn2 = value;
            }
        }

        public int WaterSampleListColumn3
        {
            get
            {
                if (this._WaterSampleListColumn3 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn3;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn3", value.ToString());
                this._WaterSampleListColumn3 = value;
            }
        }

        /// <summary>
        /// Assigning 0 writes "0" to the table but still reads back as 80.
        /// </summary>
        public int WaterSampleListColumn4
        {
            get
            {
                if (this._WaterSampleListColumn4 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn4;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn4", value.ToString());
                this._WaterSampleListColumn4 = value;
            }
        }

        public int WaterSampleListColumn5
        {
            get
            {
                if (this._WaterSampleListColumn5 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn5;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn5", value.ToString());
                this._WaterSampleListColumn5 = value;
            }
        }

        public int WaterSampleListColumn6
        {
            get
            {
                if (this._WaterSampleListColumn6 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn6;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn6", value.ToString());
                this._WaterSampleListColumn6 = value;
            }
        }

        public int WaterSampleListColumn7
        {
            get
            {
                if (this._WaterSampleListColumn7 == 0)
                {
                    return 80;
                }
                return this._WaterSampleListColumn7;
            }
            set
            {
                this.SetUserSettingValue("WaterSampleListColumn7", value.ToString());
                this._WaterSampleListColumn7 = value;
            }
        }

        /// <summary>
        /// Seven values with the same 80 fallback and one key each.
        /// </summary>
        public int WaterMeasureListColumn1
        {
            get
            {
                if (this._WaterMeasureListColumn1 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn1;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn1", value.ToString());
                this._WaterMeasureListColumn1 = value;
            }
        }

        public int WaterMeasureListColumn2
        {
            get
            {
                if (this._WaterMeasureListColumn2 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn2;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn2", value.ToString());
                this._WaterMeasureListColumn2 = value;
            }
        }

        public int WaterMeasureListColumn3
        {
            get
            {
                if (this._WaterMeasureListColumn3 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn3;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn3", value.ToString());
                this._WaterMeasureListColumn3 = value;
            }
        }

        /// <summary>
        /// Stored text "85" loads as 85 and is returned unchanged.
        /// </summary>
        public int WaterMeasureListColumn4
        {
            get
            {
                if (this._WaterMeasureListColumn4 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn4;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn4", value.ToString());
                this._WaterMeasureListColumn4 = value;
            }
        }

        public int WaterMeasureListColumn5
        {
            get
            {
                if (this._WaterMeasureListColumn5 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn5;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn5", value.ToString());
                this._WaterMeasureListColumn5 = value;
            }
        }

        public int WaterMeasureListColumn6
        {
            get
            {
                if (this._WaterMeasureListColumn6 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn6;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn6", value.ToString());
                this._WaterMeasureListColumn6 = value;
            }
        }

        public int WaterMeasureListColumn7
        {
            get
            {
                if (this._WaterMeasureListColumn7 == 0)
                {
                    return 80;
                }
                return this._WaterMeasureListColumn7;
            }
            set
            {
                this.SetUserSettingValue("WaterMeasureListColumn7", value.ToString());
                this._WaterMeasureListColumn7 = value;
            }
        }

        /// <summary>
        /// Five values, 1 to 5, each reading 80 when 0.
        /// </summary>
        public int WaterEventListColumn1
        {
            get
            {
                if (this._WaterEventListColumn1 == 0)
                {
                    return 80;
                }
                return this._WaterEventListColumn1;
            }
            set
            {
                this.SetUserSettingValue("WaterEventListColumn1", value.ToString());
                this._WaterEventListColumn1 = value;
            }
        }

        public int WaterEventListColumn2
        {
            get
            {
                if (this._WaterEventListColumn2 == 0)
                {
                    return 80;
                }
                return this._WaterEventListColumn2;
            }
            set
            {
                this.SetUserSettingValue("WaterEventListColumn2", value.ToString());
                this._WaterEventListColumn2 = value;
            }
        }

        public int WaterEventListColumn3
        {
            get
            {
                if (this._WaterEventListColumn3 == 0)
                {
                    return 80;
                }
                return this._WaterEventListColumn3;
            }
            set
            {
                this.SetUserSettingValue("WaterEventListColumn3", value.ToString());
                this._WaterEventListColumn3 = value;
            }
        }

        public int WaterEventListColumn4
        {
            get
            {
                if (this._WaterEventListColumn4 == 0)
                {
                    return 80;
                }
                return this._WaterEventListColumn4;
            }
            set
            {
                this.SetUserSettingValue("WaterEventListColumn4", value.ToString());
                this._WaterEventListColumn4 = value;
            }
        }

        /// <summary>
        /// Last of the five values in this group.
        /// </summary>
        public int WaterEventListColumn5
        {
            get
            {
                if (this._WaterEventListColumn5 == 0)
                {
                    return 80;
                }
                return this._WaterEventListColumn5;
            }
            set
            {
                this.SetUserSettingValue("WaterEventListColumn5", value.ToString());
                this._WaterEventListColumn5 = value;
            }
        }

        /// <summary>
        /// No default is substituted. The value is whatever ConvertAdapter.ToBoolean made of the
        /// stored text at load, or the last value assigned.
        /// </summary>
        public bool SummaryWindowHidden
        {
            get
            {
                return this._SummaryWindowHidden;
            }
            set
            {
                this.SetUserSettingValue("SummaryWindowHidden", value.ToString());
                this._SummaryWindowHidden = value;
            }
        }

        /// <summary>
        /// Stored as "True" or "False" like the other switches, but unlike the ranking switches it
        /// has no empty-means-true rule.
        /// </summary>
        public bool ClassicSearch
        {
            get
            {
                return this._ClassicSearch;
            }
            set
            {
                this.SetUserSettingValue("ClassicSearch", value.ToString());
                this._ClassicSearch = value;
            }
        }

        /// <summary>
        /// Reads true when its stored text was empty at load, the same rule as the ranking
        /// switches.
        /// </summary>
        public bool ShowReviewNotificationsOnStartup
        {
            get
            {
                return this._ShowReviewNotificationsOnStartup;
            }
            set
            {
                this.SetUserSettingValue("ShowReviewNotificationsOnStartup", value.ToString());
                this._ShowReviewNotificationsOnStartup = value;
            }
        }

        /// <summary>
        /// Stored and read back as raw text, with no conversion either way. It is empty after a
        /// failed read.
        /// </summary>
        public string SupportEmail
        {
            get
            {
                return this._SupportEmail;
            }
            set
            {
                // Passed to SetUserSettingValue as is, where it goes through SafeSqlLiteral before
                // being quoted into the statement.
                this.SetUserSettingValue("SupportEmail", value);
                this._SupportEmail = value;
            }
        }

        /// <summary>
        /// Fills every backing field with one GetUserSettingValue call each. Six settings treat an
        /// empty result as "use the default". The column settings instead pass whatever text came
        /// back to ConvertAdapter.ToInt32 and leave the 0 fallback to their getters.
        /// </summary>
        private void LoadUserSettings()
        {
            // Empty text, which is also what a failed read returns, means true. Anything else goes
            // through ConvertAdapter.ToBoolean.
            string userSettingValue = this.GetUserSettingValue("PropertyAppraisalInvestmentRanking");
            if (string.IsNullOrEmpty(userSettingValue))
            {
                this._PropertyAppraisalInvestmentRanking = true;
            }
            else
            {
                this._PropertyAppraisalInvestmentRanking = Lifespan.Common.ConvertAdapter.ToBoolean(userSettingValue);
            }
            // The same empty-means-true handling, reusing the one local variable for each key in
            // turn.
            userSettingValue = this.GetUserSettingValue("PropertyAppraisalStandardRanking");
            if (string.IsNullOrEmpty(userSettingValue))
            {
                this._PropertyAppraisalStandardRanking = true;
            }
            else
            {
                this._PropertyAppraisalStandardRanking = Lifespan.Common.ConvertAdapter.ToBoolean(userSettingValue);
            }
            userSettingValue = this.GetUserSettingValue("PropertyAppraisalRdSAPRanking");
            if (string.IsNullOrEmpty(userSettingValue))
            {
                this._PropertyAppraisalRdSAPRanking = true;
            }
            else
            {
                this._PropertyAppraisalRdSAPRanking = Lifespan.Common.ConvertAdapter.ToBoolean(userSettingValue);
            }
            userSettingValue = this.GetUserSettingValue("PropertyAppraisalEndYears");
            if (string.IsNullOrEmpty(userSettingValue))
            {
                // Computed fresh on every load, so an unset end year moves forward with the
                // calendar: in year N it is N + 30. This method does not write the value back;
                // only an assignment to the property stores it.
                this._PropertyAppraisalEndYears = DateTime.Today.AddYears(30).Year;
            }
            else
            {
                // A stored value is used as converted, with no range check.
                this._PropertyAppraisalEndYears = Lifespan.Common.ConvertAdapter.ToInt32(userSettingValue);
            }
            userSettingValue = this.GetUserSettingValue("AutoRank");
            if (string.IsNullOrEmpty(userSettingValue))
            {
                this._AutoRank = true;
            }
            else
            {
                // This branch reads the key again with a second query. The text converted is the
                // result of that second read.
                this._AutoRank = Lifespan.Common.ConvertAdapter.ToBoolean(this.GetUserSettingValue("AutoRank"));
            }
            // The column settings have no empty check: the raw text, possibly empty, goes to
            // ConvertAdapter.ToInt32, and a resulting 0 is what the getters later replace with a
            // default.
            this._AddressListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AddressListColumn1"));
            this._AddressListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AddressListColumn2"));
            this._AddressListColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AddressListColumn3"));
            this._AddressListColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AddressListColumn4"));
            this._PropertySummaryAttributeListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryAttributeListColumn1"));
            this._PropertySummaryAttributeListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryAttributeListColumn2"));
            this._PropertySummaryPlannedMaintenanceListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn1"));
            this._PropertySummaryPlannedMaintenanceListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn2"));
            this._PropertySummaryPlannedMaintenanceListColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn3"));
            this._PropertySummaryPlannedMaintenanceListColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertySummaryPlannedMaintenanceListColumn4"));
            this._PropertyAttributeListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertyAttributeListColumn1"));
            this._PropertyAttributeListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PropertyAttributeListColumn2"));
            this._PlannedMaintenanceColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn1"));
            this._PlannedMaintenanceColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn2"));
            this._PlannedMaintenanceColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn3"));
            this._PlannedMaintenanceColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn4"));
            this._PlannedMaintenanceColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn5"));
            // PlannedMaintenanceColumn6 to 8 are loaded like the others. Only their getters use
            // different defaults.
            this._PlannedMaintenanceColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn6"));
            this._PlannedMaintenanceColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn7"));
            this._PlannedMaintenanceColumn8 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceColumn8"));
            this._PlannedMaintenanceDataColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn1"));
            this._PlannedMaintenanceDataColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn2"));
            this._PlannedMaintenanceDataColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn3"));
            this._PlannedMaintenanceDataColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn4"));
            this._PlannedMaintenanceDataColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn5"));
            this._PlannedMaintenanceDataColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn6"));
            this._PlannedMaintenanceDataColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("PlannedMaintenanceDataColumn7"));
            this._AsbestosHeaderColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn1"));
            this._AsbestosHeaderColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn2"));
            this._AsbestosHeaderColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn3"));
            this._AsbestosHeaderColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn4"));
            this._AsbestosHeaderColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn5"));
            this._AsbestosHeaderColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("AsbestosHeaderColumn6"));
            this._ApplianceColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn1"));
            this._ApplianceColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn2"));
            this._ApplianceColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn3"));
            this._ApplianceColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn4"));
            this._ApplianceColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn5"));
            this._ApplianceColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn6"));
            this._ApplianceColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("ApplianceColumn7"));
            this._FireHeaderColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn1"));
            this._FireHeaderColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn2"));
            this._FireHeaderColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn3"));
            // Loaded under the same lower-case keys their setters use. Renaming a key in just one
            // of the two places would stop the stored value being read back.
            this._columnHeader2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("columnHeader2"));
            this._columnHeader3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("columnHeader3"));
            this._FireHeaderColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn4"));
            this._FireHeaderColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn5"));
            this._FireHeaderColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn6"));
            this._FireHeaderColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn7"));
            this._FireHeaderColumn8 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn8"));
            this._FireHeaderColumn9 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn9"));
            this._FireHeaderColumn10 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn10"));
            this._FireHeaderColumn11 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn11"));
            this._FireHeaderColumn12 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn12"));
            this._FireHeaderColumn13 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn13"));
            this._FireHeaderColumn14 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn14"));
            this._FireHeaderColumn15 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn15"));
            this._FireHeaderColumn16 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn16"));
            this._FireHeaderColumn17 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn17"));
            this._FireHeaderColumn18 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn18"));
            this._FireHeaderColumn19 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn19"));
            this._FireHeaderColumn20 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn20"));
            this._FireHeaderColumn21 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn21"));
            this._FireHeaderColumn22 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn22"));
            this._FireHeaderColumn23 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn23"));
            this._FireHeaderColumn24 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn24"));
            this._FireHeaderColumn25 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn25"));
            this._FireHeaderColumn26 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn26"));
            this._FireHeaderColumn27 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn27"));
            this._FireHeaderColumn28 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn28"));
            this._FireHeaderColumn29 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("FireHeaderColumn29"));
            this._WaterSampleListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn1"));
            this._WaterSampleListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn2"));
            this._WaterSampleListColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn3"));
            this._WaterSampleListColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn4"));
            this._WaterSampleListColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn5"));
            this._WaterSampleListColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn6"));
            this._WaterSampleListColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterSampleListColumn7"));
            this._WaterMeasureListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn1"));
            this._WaterMeasureListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn2"));
            this._WaterMeasureListColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn3"));
            this._WaterMeasureListColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn4"));
            this._WaterMeasureListColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn5"));
            this._WaterMeasureListColumn6 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn6"));
            this._WaterMeasureListColumn7 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterMeasureListColumn7"));
            this._WaterEventListColumn1 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterEventListColumn1"));
            this._WaterEventListColumn2 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterEventListColumn2"));
            this._WaterEventListColumn3 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterEventListColumn3"));
            this._WaterEventListColumn4 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterEventListColumn4"));
            this._WaterEventListColumn5 = Lifespan.Common.ConvertAdapter.ToInt32(this.GetUserSettingValue("WaterEventListColumn5"));
            // Unlike the ranking switches there is no empty check here, so an empty read yields
            // whatever ConvertAdapter.ToBoolean returns for empty text.
            this._SummaryWindowHidden = Lifespan.Common.ConvertAdapter.ToBoolean(this.GetUserSettingValue("SummaryWindowHidden"));
            this._ClassicSearch = Lifespan.Common.ConvertAdapter.ToBoolean(this.GetUserSettingValue("ClassicSearch"));
            // Taken as raw text with no conversion.
            this._SupportEmail = this.GetUserSettingValue("SupportEmail");
            // Has its own local variable, but follows the same rule as the ranking switches: empty
            // means true.
            string str = this.GetUserSettingValue("ShowReviewNotificationsOnStartup");
            if (string.IsNullOrEmpty(str))
            {
                this._ShowReviewNotificationsOnStartup = true;
            }
            else
            {
                this._ShowReviewNotificationsOnStartup = Lifespan.Common.ConvertAdapter.ToBoolean(str);
            }
        }

        /// <summary>
        /// Returns the [Value] of the row matching Name and the current user's code, taken as text
        /// from the first column of the row that GetDataRow returns. Any exception inside the try
        /// becomes string.Empty. A failed query, a failure while indexing the result and an error
        /// reading SystemSettings.CurrentUser therefore all look like an empty setting to the
        /// caller.
        /// </summary>
        public string GetUserSettingValue(string Name)
        {
            try
            {
                // Name goes through SafeSqlLiteral and sits inside single quotes, while the user
                // code is appended without quotes. For Name "AutoRank" and user code 7 the filter
                // reads [Name] = 'AutoRank' and [FK_Code] = 7.
                return this.server.GetDataRow("select [Value] from [User Settings] where [Name] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Name) + "' and [FK_Code] = " + SystemSettings.CurrentUser.Code)[0].ToString();
            }
            catch
            {
                // Returned for every failure, so callers cannot tell it apart from a value that
                // was stored as empty text.
                return string.Empty;
            }
        }

        /// <summary>
        /// Upserts in two steps: a select decides between an insert and an update, so each setter
        /// call costs two statements. Any exception in either step is swallowed, and the caller
        /// gets no sign that the write failed.
        /// </summary>
        public void SetUserSettingValue(string Name, string Value)
        {
            try
            {
                // Zero rows back means this user has no entry for Name yet, so a new row is
                // inserted. Any count above zero takes the update path instead.
                if (this.server.GetDataTable("select [Value] from [User Settings] where [Name] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Name) + "' and [FK_Code] = " + SystemSettings.CurrentUser.Code).Rows.Count == 0)
                {
                    // Name and Value both pass through SafeSqlLiteral and are quoted, so every
                    // value is stored as text. AutoRank set to true becomes 'True', and a column
                    // value of 120 becomes '120'.
                    this.server.Execute("insert into [User Settings] ([Name], [Value], [FK_Code]) values ('" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Name) + "', '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Value) + "', " + SystemSettings.CurrentUser.Code + ")");
                }
                else
                {
                    // Uses the same Name and user-code filter as the select above, so it changes
                    // exactly the rows that the select counted.
                    this.server.Execute("update [User Settings] set [Value] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Value) + "' where [Name] = '" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(Name) + "' and [FK_Code] = " + SystemSettings.CurrentUser.Code);
                }
            }
            catch
            {
            }
        }
    }
}
