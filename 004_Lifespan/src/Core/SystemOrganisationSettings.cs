/*
 * Keeps organisation-wide options as typed fields backed by a [System Settings] table, where each
 * row pairs a setting name with its value as text. Constructing an instance loads every value at
 * once: it reads the migration flag, copies values from SYSTEM.INI in the startup folder into the
 * table if that has not yet been done, then reads each setting back from the table. Each property
 * setter writes the new text to the table through SetSystemSettingValue before updating its field.
 * Many getters substitute a default when the stored value is 0 or empty.
 */
using System;
using System.Windows.Forms;
using System.IO;
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Core
{
    /// <summary>
    /// Each instance takes its own snapshot of the table when it is constructed and never re-reads
    /// it. A change made through one instance is written to the table, but another instance already
    /// built keeps its old field values until a new instance is created.
    /// </summary>
    public class SystemOrganisationSettings
    {
        #region Variable Declarations

        /// <summary>
        /// The initialiser is overwritten straight away by LoadOrganisationSettings. The loaded
        /// value then decides whether MoveOrganisationSettingsToDatabase copies values from the INI
        /// file.
        /// </summary>
        private bool _AlreadySetOrganisationSettingsToDatabase = false;
        /// <summary>
        /// Holds the raw stored number. 0 means unset, and the Lifespan getter reports 30 in that
        /// case rather than exposing the 0.
        /// </summary>
        private int _Lifespan;
        private double _DiscountRate;
        private int _FinancialDay;
        private int _FinancialMonth;
        private string _RdSap2005Username;
        private string _RdSap2005Password;
        /// <summary>
        /// Only two values are ever produced on load: WHQS when the stored text is exactly "WHQS",
        /// and DH2 for anything else.
        /// </summary>
        private SystemSettings.ApplicationMode _DecentHomesVersion;
        private bool _AlreadyFixedDecentHomesReschedule;
        private string _PhotoPath;
        private string _DocumentPath;
        private string _SignaturePath;
        private string _DrawingPath;
        private string _TempPath;
        private string _LogoName;
        /// <summary>
        /// Unlike the prompt fields below it, this value has no fallback text in its getter and is
        /// not copied from the INI, so an empty row reads as an empty string.
        /// </summary>
        private string _LifesurveyCustomPrompt;
        /// <summary>
        /// These label fields hold the stored text as is, which may be empty. Each matching getter
        /// turns an empty or null value into its own default label, so the fields and the getters
        /// can differ.
        /// </summary>
        private string _AreaDetailsPrompt;
        private string _DistrictPrompt;
        private string _EstatePrompt;
        private string _BlockPrompt;
        private string _ArchetypePrompt;
        private string _PropertyAddressPrompt;
        private string _UPRNPrompt;
        private string _Address1Prompt;
        private string _Address2Prompt;
        private string _TownPrompt;
        private string _CountyPrompt;
        private string _PostcodePrompt;
        private string _Category1Prompt;
        private string _Category2Prompt;
        private string _Category3Prompt;
        private string _Category4Prompt;
        private string _ReportType1Prompt;
        private string _ExpiredProperty1Prompt;
        private string _ExpiredProperty2Prompt;
        private string _Analysis1Prompt;
        private string _Analysis2Prompt;
        private string _Analysis3Prompt;
        private string _Analysis4Prompt;
        private string _FloorNumberPrompt;
        private string _RoomLocationPrompt;
        /// <summary>
        /// Folder and export options are loaded with everything else but are never part of the INI
        /// copy, so they come only from the table.
        /// </summary>
        private string _OmniledgerImportFolder;
        private string _OmniledgerExportFolder;
        private bool _OmniledgerExportDecentHomesCompliance;
        private bool _OmniledgerExportAsbestosFlag;
        private bool _OmniledgerExportSAPScore;
        private string _ArchousePropertyImportFolder;
        private string _ArchouseRatesExportFolder;
        private string _ArchouseMaintenanceExportFolder;
        private string _ArchouseMaintenanceImportFolder;
        /// <summary>
        /// The project management user name and password are loaded and saved as plain setting
        /// text, like any other string setting.
        /// </summary>
        private string _ProjectManagementUserName;
        private string _ProjectManagementPassword;
        /// <summary>
        /// Defaults to true when its row is missing or empty, because LoadOrganisationSettings
        /// checks for an empty string before converting.
        /// </summary>
        private bool _ProjectManagementStartupImportCheck;
        private bool _ProjectManagementCyclicalFutureWorkUpdate;
        #endregion

        #region Member Objects

        /// <summary>
        /// Field initialisers run before the constructor body, so this connection object already
        /// exists when LoadOrganisationSettings starts its queries.
        /// </summary>
        SQLServer server = Utilities.CreateSqlServer();

        #endregion

        #region Constructors

        /// <summary>
        /// Construction runs one query per setting, plus the INI copy on the first run. If any
        /// write during that copy fails, the exception from SetSystemSettingValue escapes the
        /// constructor and no instance is produced.
        /// </summary>
        public SystemOrganisationSettings()
        {
            // Every field is filled here. A maintainer adding a new setting needs a field, a
            // property and a matching read in LoadOrganisationSettings, or the new property starts
            // at its type's default.
            LoadOrganisationSettings();

        }

        #endregion

        #region Interface Routines

        /// <summary>
        /// The string is written to the table exactly as given. An empty string is stored as an
        /// empty value rather than removing the row.
        /// </summary>
        public string OmniledgerImportFolder
        {
            get
            {
                return _OmniledgerImportFolder;
            }
            set
            {
                // The table is written before the field, so if the write throws, the field keeps
                // its old value and still matches what is stored.
                SetSystemSettingValue("OmniledgerImportFolder", value);
                _OmniledgerImportFolder = value;
            }
        }
        public string OmniledgerExportFolder
        {
            get
            {
                return _OmniledgerExportFolder;
            }
            set
            {
                SetSystemSettingValue("OmniledgerExportFolder", value);
                _OmniledgerExportFolder = value;
            }
        }
        /// <summary>
        /// Booleans are stored through bool.ToString, so the row text becomes "True" or "False". On
        /// load that text is turned back into a bool by ConvertAdapter.ToBoolean.
        /// </summary>
        public bool OmniledgerExportDecentHomesCompliance
        {
            get
            {
                return _OmniledgerExportDecentHomesCompliance;
            }
            set
            {
                SetSystemSettingValue("OmniledgerExportDecentHomesCompliance", value.ToString());
                _OmniledgerExportDecentHomesCompliance = value;
            }
        }
        public bool OmniledgerExportAsbestosFlag
        {
            get
            {
                return _OmniledgerExportAsbestosFlag;
            }
            set
            {
                SetSystemSettingValue("OmniledgerExportAsbestosFlag", value.ToString());
                _OmniledgerExportAsbestosFlag = value;
            }
        }
        public bool OmniledgerExportSAPScore
        {
            get
            {
                return _OmniledgerExportSAPScore;
            }
            set
            {
                SetSystemSettingValue("OmniledgerExportSAPScore", value.ToString());
                _OmniledgerExportSAPScore = value;
            }
        }
        /// <summary>
        /// The four folder properties below follow the same write-then-assign pattern as the
        /// Omniledger folders, with no default folder supplied by their getters.
        /// </summary>
        public string ArchousePropertyImportFolder
        {
            get
            {
                return _ArchousePropertyImportFolder;
            }
            set
            {
                SetSystemSettingValue("ArchousePropertyImportFolder", value);
                _ArchousePropertyImportFolder = value;
            }
        }
        public string ArchouseRatesExportFolder
        {
            get
            {
                return _ArchouseRatesExportFolder;
            }
            set
            {
                SetSystemSettingValue("ArchouseRatesExportFolder", value);
                _ArchouseRatesExportFolder = value;
            }
        }
        public string ArchouseMaintenanceExportFolder
        {
            get
            {
                return _ArchouseMaintenanceExportFolder;
            }
            set
            {
                SetSystemSettingValue("ArchouseMaintenanceExportFolder", value);
                _ArchouseMaintenanceExportFolder = value;
            }
        }
        public string ArchouseMaintenanceImportFolder
        {
            get
            {
                return _ArchouseMaintenanceImportFolder;
            }
            set
            {
                SetSystemSettingValue("ArchouseMaintenanceImportFolder", value);
                _ArchouseMaintenanceImportFolder = value;
            }
        }
        /// <summary>
        /// Setting this to false means the next constructed instance runs
        /// MoveOrganisationSettingsToDatabase again. If SYSTEM.INI still holds values, that run
        /// overwrites the copied rows in the table with the INI values.
        /// </summary>
        public bool AlreadySetOrganisationSettingsToDatabase
        {
            get
            {
                return _AlreadySetOrganisationSettingsToDatabase;
            }
            set
            {
                SetSystemSettingValue("AlreadySetOrganisationSettingsToDatabase", value.ToString());
                _AlreadySetOrganisationSettingsToDatabase = value;
            }
        }
        /// <summary>
        /// The stored value is kept separate from the reported value. If the row holds "0" or is
        /// missing, _Lifespan is 0 and this getter returns 30. A stored 25 returns 25. Negative
        /// numbers are returned unchanged.
        /// </summary>
        public int Lifespan
        {
            get
            {
                if (_Lifespan == 0)
                    return 30;
                else
                    return _Lifespan;
            }
            // Setting 0 stores "0" in the table, yet the getter still reports 30. The 0 therefore
            // cannot be seen through this property.
            set
            {
                SetSystemSettingValue("Lifespan", value.ToString());
                _Lifespan = value;
            }
        }
        public double DiscountRate
        {
            get
            {
                return _DiscountRate;
            }
            set
            {
                SetSystemSettingValue("DiscountRate", value.ToString());
                _DiscountRate = value;
            }
        }
        /// <summary>
        /// No range check is applied to the day or the month. Values such as 31 and 2 are stored
        /// and returned exactly as set.
        /// </summary>
        public int FinancialDay
        {
            get
            {
                return _FinancialDay;
            }
            set
            {
                SetSystemSettingValue("FinancialDay", value.ToString());
                _FinancialDay = value;
            }
        }
        public int FinancialMonth
        {
            get
            {
                return _FinancialMonth;
            }
            set
            {
                SetSystemSettingValue("FinancialMonth", value.ToString());
                _FinancialMonth = value;
            }
        }
        /// <summary>
        /// User name and password are stored as separate rows and loaded as plain strings, with no
        /// default.
        /// </summary>
        public string RdSap2005Username
        {
            get { return _RdSap2005Username; }
            set
            {
                SetSystemSettingValue("RdSap2005Username", value);
                _RdSap2005Username = value;
            }
        }
        public string RdSap2005Password
        {
            get
            {
                return _RdSap2005Password;
            }
            set
            {
                SetSystemSettingValue("RdSap2005Password", value);
                _RdSap2005Password = value;
            }
        }
        /// <summary>
        /// The row is written with the enum member's name. A value written as "WHQS" loads back as
        /// WHQS, and any other name loads back as DH2 through the switch in
        /// LoadOrganisationSettings.
        /// </summary>
        public SystemSettings.ApplicationMode DecentHomesVersion
        {
            get
            {
                return _DecentHomesVersion;
            }
            set
            {
                SetSystemSettingValue("DecentHomesVersion", value.ToString());
                _DecentHomesVersion = value;
            }
        }
        /// <summary>
        /// Stored as "True" or "False". This flag is only loaded and saved here and is never copied
        /// from the INI.
        /// </summary>
        public bool AlreadyFixedDecentHomesReschedule
        {
            get
            {
                return _AlreadyFixedDecentHomesReschedule;
            }
            set
            {
                SetSystemSettingValue("AlreadyFixedDecentHomesReschedule", value.ToString());
                _AlreadyFixedDecentHomesReschedule = value;
            }
        }
        /// <summary>
        /// The path properties return exactly what was loaded or last set, with no default, except
        /// TempPath, which falls back during loading.
        /// </summary>
        public string PhotoPath
        {
            get
            {
                return _PhotoPath;
            }
            set
            {
                SetSystemSettingValue("PhotoPath", value);
                _PhotoPath = value;
            }
        }
        public string DocumentPath
        {
            get
            {
                return _DocumentPath;
            }
            set
            {
                SetSystemSettingValue("DocumentPath", value);
                _DocumentPath = value;
            }
        }
        public string SignaturePath
        {
            get
            {
                return _SignaturePath;
            }
            set
            {
                SetSystemSettingValue("SignaturePath", value);
                _SignaturePath = value;
            }
        }
        public string DrawingPath
        {
            get
            {
                return _DrawingPath;
            }
            set
            {
                SetSystemSettingValue("DrawingPath", value);
                _DrawingPath = value;
            }
        }
        /// <summary>
        /// The fallback to the system temporary folder only happens in LoadOrganisationSettings.
        /// Setting "" stores "" and this getter returns "" until a new instance is built, which
        /// then reports the system temporary folder instead.
        /// </summary>
        public string TempPath
        {
            get
            {
                return _TempPath;
            }
            set
            {
                SetSystemSettingValue("TempPath", value);
                _TempPath = value;
            }
        }
        public string LogoName
        {
            get
            {
                return _LogoName;
            }
            set
            {
                SetSystemSettingValue("LogoName", value);
                _LogoName = value;
            }
        }
        /// <summary>
        /// Has no fallback label, unlike the prompt properties below, so an empty row returns an
        /// empty string.
        /// </summary>
        public string LifesurveyCustomPrompt
        {
            get
            {
                return _LifesurveyCustomPrompt;
            }
            set
            {
                SetSystemSettingValue("LifesurveyCustomPrompt", value);
                _LifesurveyCustomPrompt = value;
            }
        }
        public string ProjectManagementUserName
        {
            get
            {
                return _ProjectManagementUserName;
            }
            set
            {
                SetSystemSettingValue("ProjectManagementUserName", value);
                _ProjectManagementUserName = value;
            }
        }
        public string ProjectManagementPassword
        {
            get
            {
                return _ProjectManagementPassword;
            }
            set
            {
                SetSystemSettingValue("ProjectManagementPassword", value);
                _ProjectManagementPassword = value;
            }
        }
        /// <summary>
        /// The row name used here lacks a "t" in "Management". LoadOrganisationSettings reads the
        /// same spelling, so both places have to change together or the saved value would no longer
        /// be found.
        /// </summary>
        public bool ProjectManagementStartupImportCheck
        {
            get
            {
                return _ProjectManagementStartupImportCheck;
            }
            set
            {
                SetSystemSettingValue("ProjectManagemenStartupImportCheck", value.ToString());
                _ProjectManagementStartupImportCheck = value;
            }
        }
        /// <summary>
        /// Defaults to true on load when the row is empty. After it is first set, the stored "True"
        /// or "False" decides its value.
        /// </summary>
        public bool ProjectManagementCyclicalFutureWorkUpdate
        {
            get
            {
                return _ProjectManagementCyclicalFutureWorkUpdate;
            }
            set
            {
                SetSystemSettingValue("ProjectManagementCyclicalFutureWorkUpdate", value.ToString());
                _ProjectManagementCyclicalFutureWorkUpdate = value;
            }
        }
        /// <summary>
        /// Each prompt getter from here on returns its built-in label when the field is null or
        /// empty. For example, after setting "" the table holds "", but this getter returns "Area
        /// Details", so a blank label cannot be displayed.
        /// </summary>
        public string AreaDetailsPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_AreaDetailsPrompt))
                    return "Area Details";
                else
                    return _AreaDetailsPrompt;
            }
            // The setter stores the given text, even an empty string. The default label is only
            // substituted when it is read, and the default itself is never written back here.
            set
            {
                SetSystemSettingValue("AreaDetailsPrompt", value);
                _AreaDetailsPrompt = value;
            }
        }
        public string DistrictPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_DistrictPrompt))
                    return "District";
                else
                    return _DistrictPrompt;
            }
            set
            {
                SetSystemSettingValue("DistrictPrompt", value);
                _DistrictPrompt = value;
            }
        }
        public string EstatePrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_EstatePrompt))
                    return "Estate";
                else
                    return _EstatePrompt;
            }
            set
            {
                SetSystemSettingValue("EstatePrompt", value);
                _EstatePrompt = value;
            }
        }
        /// <summary>
        /// BlockPrompt is not part of the INI copy, so before it is first set its row is empty and
        /// this getter supplies "Block".
        /// </summary>
        public string BlockPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_BlockPrompt))
                    return "Block";
                else
                    return _BlockPrompt;
            }
            set
            {
                SetSystemSettingValue("BlockPrompt", value);
                _BlockPrompt = value;
            }
        }
        public string ArchetypePrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_ArchetypePrompt))
                    return "Archetype";
                else
                    return _ArchetypePrompt;
            }
            set
            {
                SetSystemSettingValue("ArchetypePrompt", value);
                _ArchetypePrompt = value;
            }
        }
        public string PropertyAddressPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_PropertyAddressPrompt))
                    return "Property Address";
                else
                    return _PropertyAddressPrompt;
            }
            set
            {
                SetSystemSettingValue("PropertyAddressPrompt", value);
                _PropertyAddressPrompt = value;
            }
        }
        public string UPRNPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_UPRNPrompt))
                    return "UPRN";
                else
                    return _UPRNPrompt;
            }
            set
            {
                SetSystemSettingValue("UPRNPrompt", value);
                _UPRNPrompt = value;
            }
        }
        public string Address1Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Address1Prompt))
                    return "Address 1";
                else
                    return _Address1Prompt;
            }
            set
            {
                SetSystemSettingValue("Address1Prompt", value);
                _Address1Prompt = value;
            }
        }
        public string Address2Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Address2Prompt))
                    return "Address 2";
                else
                    return _Address2Prompt;
            }
            set
            {
                SetSystemSettingValue("Address2Prompt", value);
                _Address2Prompt = value;
            }
        }
        public string TownPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_TownPrompt))
                    return "Town";
                else
                    return _TownPrompt;
            }
            set
            {
                SetSystemSettingValue("TownPrompt", value);
                _TownPrompt = value;
            }
        }
        public string CountyPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_CountyPrompt))
                    return "County";
                else
                    return _CountyPrompt;
            }
            set
            {
                SetSystemSettingValue("CountyPrompt", value);
                _CountyPrompt = value;
            }
        }
        public string PostcodePrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_PostcodePrompt))
                    return "Postcode";
                else
                    return _PostcodePrompt;
            }
            set
            {
                SetSystemSettingValue("PostcodePrompt", value);
                _PostcodePrompt = value;
            }
        }
        public string Category1Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Category1Prompt))
                    return "Category 1";
                else
                    return _Category1Prompt;
            }
            set
            {
                SetSystemSettingValue("Category1Prompt", value);
                _Category1Prompt = value;
            }
        }
        public string Category2Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Category2Prompt))
                    return "Category 2";
                else
                    return _Category2Prompt;
            }
            set
            {
                SetSystemSettingValue("Category2Prompt", value);
                _Category2Prompt = value;
            }
        }
        public string Category3Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Category3Prompt))
                    return "Category 3";
                else
                    return _Category3Prompt;
            }
            set
            {
                SetSystemSettingValue("Category3Prompt", value);
                _Category3Prompt = value;
            }
        }
        public string Category4Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Category4Prompt))
                    return "Category 4";
                else
                    return _Category4Prompt;
            }
            set
            {
                SetSystemSettingValue("Category4Prompt", value);
                _Category4Prompt = value;
            }
        }
        public string ReportType1Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_ReportType1Prompt))
                    return "Report Type 1";
                else
                    return _ReportType1Prompt;
            }
            set
            {
                SetSystemSettingValue("ReportType1Prompt", value);
                _ReportType1Prompt = value;
            }
        }
        /// <summary>
        /// Both expired-property prompts fall back to "(Undefined)" rather than to a label taken
        /// from the property name. The INI copy writes the same text.
        /// </summary>
        public string ExpiredProperty1Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_ExpiredProperty1Prompt))
                    return "(Undefined)";
                else
                    return _ExpiredProperty1Prompt;
            }
            set
            {
                SetSystemSettingValue("ExpiredProperty1Prompt", value);
                _ExpiredProperty1Prompt = value;
            }
        }
        public string ExpiredProperty2Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_ExpiredProperty2Prompt))
                    return "(Undefined)";
                else
                    return _ExpiredProperty2Prompt;
            }
            set
            {
                SetSystemSettingValue("ExpiredProperty2Prompt", value);
                _ExpiredProperty2Prompt = value;
            }
        }
        /// <summary>
        /// The four Analysis prompts default to "Division 1" through "Division 4". The INI copy
        /// uses the same defaults, so the table and the getters agree.
        /// </summary>
        public string Analysis1Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Analysis1Prompt))
                    return "Division 1";
                else
                    return _Analysis1Prompt;
            }
            set
            {
                SetSystemSettingValue("Analysis1Prompt", value);
                _Analysis1Prompt = value;
            }
        }
        public string Analysis2Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Analysis2Prompt))
                    return "Division 2";
                else
                    return _Analysis2Prompt;
            }
            set
            {
                SetSystemSettingValue("Analysis2Prompt", value);
                _Analysis2Prompt = value;
            }
        }
        public string Analysis3Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Analysis3Prompt))
                    return "Division 3";
                else
                    return _Analysis3Prompt;
            }
            set
            {
                SetSystemSettingValue("Analysis3Prompt", value);
                _Analysis3Prompt = value;
            }
        }
        public string Analysis4Prompt
        {
            get
            {
                if (string.IsNullOrEmpty(_Analysis4Prompt))
                    return "Division 4";
                else
                    return _Analysis4Prompt;
            }
            set
            {
                SetSystemSettingValue("Analysis4Prompt", value);
                _Analysis4Prompt = value;
            }
        }
        /// <summary>
        /// Unlike the other string setters, this one calls value.ToString. A null value therefore
        /// throws NullReferenceException before anything is written, and the field is left
        /// unchanged.
        /// </summary>
        public string FloorNumberPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_FloorNumberPrompt))
                    return "Floor";
                else
                    return _FloorNumberPrompt;
            }
            set
            {
                SetSystemSettingValue("FloorNumberPrompt", value.ToString());
                _FloorNumberPrompt = value;
            }
        }
        /// <summary>
        /// Like FloorNumberPrompt, this setter calls ToString on the value, so null throws before
        /// the write. It is not copied from the INI either, so it defaults to "Room/Location" until
        /// set.
        /// </summary>
        public string RoomLocationPrompt
        {
            get
            {
                if (string.IsNullOrEmpty(_RoomLocationPrompt))
                    return "Room/Location";
                else
                    return _RoomLocationPrompt;
            }
            set
            {
                SetSystemSettingValue("RoomLocationPrompt", value.ToString());
                _RoomLocationPrompt = value;
            }
        }

        #endregion

        #region Routines

        /// <summary>
        /// Reads the migration flag, runs the INI copy if needed, then fills every field from the
        /// table. Because the copy comes first, values migrated in this same call are picked up by
        /// the reads that follow.
        /// </summary>
        private void LoadOrganisationSettings()
        {
            // Have we copied all of the values out of System.ini into the database already?
            _AlreadySetOrganisationSettingsToDatabase = ConvertAdapter.ToBoolean(GetSystemSettingValue("AlreadySetOrganisationSettingsToDatabase"));
            // This must run after the flag is loaded, because it checks the
            // AlreadySetOrganisationSettingsToDatabase property, which returns that field. If it
            // ran earlier, the field would still be false and the copy would repeat on every
            // construction.
            MoveOrganisationSettingsToDatabase();

            // Numeric settings go through ConvertAdapter, so whatever it returns for an empty or
            // missing row becomes the field value. For Lifespan, a result of 0 makes the getter
            // report 30.
            _Lifespan = ConvertAdapter.ToInt32(GetSystemSettingValue("Lifespan"));
            _DiscountRate = ConvertAdapter.ToDouble(GetSystemSettingValue("DiscountRate"));
            _FinancialDay = ConvertAdapter.ToInt32(GetSystemSettingValue("FinancialDay"));
            _FinancialMonth = ConvertAdapter.ToInt32(GetSystemSettingValue("FinancialMonth"));
            _RdSap2005Username = GetSystemSettingValue("RdSap2005Username");
            _RdSap2005Password = GetSystemSettingValue("RdSap2005Password");
            // The match is exact and case-sensitive. "WHQS" selects WHQS, while "whqs", "DH2", an
            // empty string or any other text selects DH2.
            switch (GetSystemSettingValue("DecentHomesVersion"))
            {
                case "WHQS": _DecentHomesVersion = SystemSettings.ApplicationMode.WHQS; break;
                default: _DecentHomesVersion = SystemSettings.ApplicationMode.DH2; break;
            }
            // This flag is read directly with no default. Unlike the project management flags
            // further down, an empty row is not treated as true.
            _AlreadyFixedDecentHomesReschedule = ConvertAdapter.ToBoolean(GetSystemSettingValue("AlreadyFixedDecentHomesReschedule"));
            _PhotoPath = GetSystemSettingValue("PhotoPath");
            _DocumentPath = GetSystemSettingValue("DocumentPath");
            _SignaturePath = GetSystemSettingValue("SignaturePath");
            _DrawingPath = GetSystemSettingValue("DrawingPath");
            // A non-empty stored path is kept as it is. When the row is empty, the system
            // temporary folder is used with its trailing separator removed, so "C:\Temp\" becomes
            // "C:\Temp". The fallback is held only in memory and never written to the table.
            _TempPath = GetSystemSettingValue("TempPath");
            // With no folder set, temporary files go to the system's temporary folder.
            if (_TempPath.Length == 0) _TempPath = Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar);
            _LogoName = GetSystemSettingValue("LogoName");
            _LifesurveyCustomPrompt = GetSystemSettingValue("LifesurveyCustomPrompt");
            // Prompt fields are stored raw here, so an empty row leaves the field empty. The
            // getters, not this load, apply the default labels.
            _AreaDetailsPrompt = GetSystemSettingValue("AreaDetailsPrompt");
            _DistrictPrompt = GetSystemSettingValue("DistrictPrompt");
            _EstatePrompt = GetSystemSettingValue("EstatePrompt");
            _BlockPrompt = GetSystemSettingValue("BlockPrompt");
            _ArchetypePrompt = GetSystemSettingValue("ArchetypePrompt");
            _PropertyAddressPrompt = GetSystemSettingValue("PropertyAddressPrompt");
            _UPRNPrompt = GetSystemSettingValue("UPRNPrompt");
            _Address1Prompt = GetSystemSettingValue("Address1Prompt");
            _Address2Prompt = GetSystemSettingValue("Address2Prompt");
            _TownPrompt = GetSystemSettingValue("TownPrompt");
            _CountyPrompt = GetSystemSettingValue("CountyPrompt");
            _PostcodePrompt = GetSystemSettingValue("PostcodePrompt");
            _Category1Prompt = GetSystemSettingValue("Category1Prompt");
            _Category2Prompt = GetSystemSettingValue("Category2Prompt");
            _Category3Prompt = GetSystemSettingValue("Category3Prompt");
            _Category4Prompt = GetSystemSettingValue("Category4Prompt");
            _ReportType1Prompt = GetSystemSettingValue("ReportType1Prompt");
            _ExpiredProperty1Prompt = GetSystemSettingValue("ExpiredProperty1Prompt");
            _ExpiredProperty2Prompt = GetSystemSettingValue("ExpiredProperty2Prompt");
            _Analysis1Prompt = GetSystemSettingValue("Analysis1Prompt");
            _Analysis2Prompt = GetSystemSettingValue("Analysis2Prompt");
            _Analysis3Prompt = GetSystemSettingValue("Analysis3Prompt");
            _Analysis4Prompt = GetSystemSettingValue("Analysis4Prompt");
            _FloorNumberPrompt = GetSystemSettingValue("FloorNumberPrompt");
            _RoomLocationPrompt = GetSystemSettingValue("RoomLocationPrompt"); 

            // The import and export folders are read without defaults, so unset rows leave empty
            // strings.
            _OmniledgerImportFolder = GetSystemSettingValue("OmniledgerImportFolder");
            _OmniledgerExportFolder = GetSystemSettingValue("OmniledgerExportFolder");
            _ArchousePropertyImportFolder = GetSystemSettingValue("ArchousePropertyImportFolder");
            _ArchouseRatesExportFolder = GetSystemSettingValue("ArchouseRatesExportFolder");
            _ArchouseMaintenanceExportFolder = GetSystemSettingValue("ArchouseMaintenanceExportFolder");
            _ArchouseMaintenanceImportFolder = GetSystemSettingValue("ArchouseMaintenanceImportFolder");
            _ProjectManagementUserName = GetSystemSettingValue("ProjectManagementUserName");
            _ProjectManagementPassword = GetSystemSettingValue("ProjectManagementPassword");
            // An empty or missing row makes this flag true. Only stored text is passed to
            // ConvertAdapter.ToBoolean, so a stored "False" turns it off.
            string checkvalue = GetSystemSettingValue("ProjectManagemenStartupImportCheck");
            if (String.IsNullOrEmpty(checkvalue))
                _ProjectManagementStartupImportCheck = true;
            else
                _ProjectManagementStartupImportCheck = ConvertAdapter.ToBoolean(checkvalue);
            // The same rule applies here: no stored text means true, and otherwise the stored text
            // decides.
            checkvalue = GetSystemSettingValue("ProjectManagementCyclicalFutureWorkUpdate");
            if (String.IsNullOrEmpty(checkvalue))
                _ProjectManagementCyclicalFutureWorkUpdate = true;
            else
                _ProjectManagementCyclicalFutureWorkUpdate = ConvertAdapter.ToBoolean(checkvalue);
            // These three export flags have no empty-row default and take whatever
            // ConvertAdapter.ToBoolean returns for the stored text.
            _OmniledgerExportAsbestosFlag = ConvertAdapter.ToBoolean(GetSystemSettingValue("OmniledgerExportAsbestosFlag"));
            _OmniledgerExportDecentHomesCompliance = ConvertAdapter.ToBoolean(GetSystemSettingValue("OmniledgerExportDecentHomesCompliance"));
            _OmniledgerExportSAPScore = ConvertAdapter.ToBoolean(GetSystemSettingValue("OmniledgerExportSAPScore"));
        }
        /// <summary>
        /// A one-time copy of selected options from the "Application Options" section of SYSTEM.INI
        /// into the table. Many settings are left out, including the folders, the project
        /// management values, LifesurveyCustomPrompt, BlockPrompt, FloorNumberPrompt and
        /// RoomLocationPrompt, so those rows are not created here.
        /// </summary>
        private void MoveOrganisationSettingsToDatabase()
        {
            // Skips the copy once the flag has been loaded as true, so later constructions leave
            // the table values alone.
            if (AlreadySetOrganisationSettingsToDatabase)
                return;

            // The INI file is looked up next to the running executable, not in the current working
            // directory.
            IniFile ini = new IniFile(Path.Combine(Application.StartupPath, "SYSTEM.INI"));
            // If PhotoPath, Lifespan and DecentHomesVersion are all empty in the INI, the copy is
            // skipped without setting the done flag. Because the flag stays unset, this check runs
            // again on every construction until one of those entries has a value.
            if ((String.IsNullOrEmpty(ConvertAdapter.ToString(ini.IniReadValue("Application Options", "PhotoPath")))) && 
                (String.IsNullOrEmpty(ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Lifespan")))) &&
                (String.IsNullOrEmpty(ConvertAdapter.ToString(ini.IniReadValue("Application Options", "DecentHomesVersion")))))
                return;

            // A parsed value of 0 is replaced with 30 before storing. An INI "Lifespan=0" is
            // therefore written as "30", which matches the default the Lifespan getter reports.
            int rtnlifespan = ConvertAdapter.ToInt16(ini.IniReadValue("Application Options", "Lifespan"));
            if (rtnlifespan == 0)
                rtnlifespan = 30;
            SetSystemSettingValue("Lifespan", rtnlifespan.ToString());
            // The numeric values are converted and then turned back into text, so the table
            // receives the converted number rather than the raw INI text.
            SetSystemSettingValue("DiscountRate", ConvertAdapter.ToDouble(ini.IniReadValue("Application Options", "DiscountRate")).ToString());
            SetSystemSettingValue("FinancialDay", ConvertAdapter.ToInt32(ini.IniReadValue("Application Options", "FinancialDay")).ToString());
            SetSystemSettingValue("FinancialMonth", ConvertAdapter.ToInt32(ini.IniReadValue("Application Options", "FinancialMonth")).ToString());
            SetSystemSettingValue("RdSap2005Username", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "RdSap2005Username")));
            SetSystemSettingValue("RdSap2005Password", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "RdSap2005Password")));
            // The INI value is normalised to exactly "WHQS" or "DH2" before it is stored. Any
            // other text, including an empty string, is written as "DH2".
            switch (ConvertAdapter.ToString(ini.IniReadValue("Application Options", "DecentHomesVersion")))
            {
                case "WHQS": SetSystemSettingValue("DecentHomesVersion", "WHQS"); break;
                default: SetSystemSettingValue("DecentHomesVersion", "DH2"); break;
            }
            // Path and logo entries are copied as text. An entry missing from the INI is written
            // as an empty value, which replaces any row already there.
            SetSystemSettingValue("PhotoPath", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "PhotoPath")));
            SetSystemSettingValue("DocumentPath", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "DocumentPath")));
            SetSystemSettingValue("SignaturePath", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "SignaturePath")));
            SetSystemSettingValue("DrawingPath", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "DrawingPath")));
            SetSystemSettingValue("TempPath", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "TempPath")));
            SetSystemSettingValue("LogoName", ConvertAdapter.ToString(ini.IniReadValue("Application Options", "LogoName")));
            // LifesurveyCustomPrompt is not set through the INI
            string checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "AreaDetailsPrompt"));
            // Each prompt copy from here on writes its default label when the INI entry is empty.
            // The table therefore ends up holding the same label the getter would have shown,
            // instead of an empty string.
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("AreaDetailsPrompt", "Area Details");
            else
                SetSystemSettingValue("AreaDetailsPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "DistrictPrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("DistrictPrompt", "District");
            else
                SetSystemSettingValue("DistrictPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "EstatePrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("EstatePrompt", "Estate");
            else
                SetSystemSettingValue("EstatePrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "ArchetypePrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("ArchetypePrompt", "Archetype");
            else
                SetSystemSettingValue("ArchetypePrompt", checkvalue);

            // The Analysis prompts receive "Division" defaults in the table, matching their
            // getters.
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Analysis1Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Analysis1Prompt", "Division 1");
            else
                SetSystemSettingValue("Analysis1Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Analysis2Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Analysis2Prompt", "Division 2");
            else
                SetSystemSettingValue("Analysis2Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Analysis3Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Analysis3Prompt", "Division 3");
            else
                SetSystemSettingValue("Analysis3Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Analysis4Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Analysis4Prompt", "Division 4");
            else
                SetSystemSettingValue("Analysis4Prompt", checkvalue);

            // The address prompt copies follow the same pattern: INI text when present, otherwise
            // the getter's default label.
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "PropertyAddressPrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("PropertyAddressPrompt", "Property Address");
            else
                SetSystemSettingValue("PropertyAddressPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "UPRNPrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("UPRNPrompt", "UPRN");
            else
                SetSystemSettingValue("UPRNPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Address1Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Address1Prompt", "Address 1");
            else
                SetSystemSettingValue("Address1Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Address2Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Address2Prompt", "Address 2");
            else
                SetSystemSettingValue("Address2Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "TownPrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("TownPrompt", "Town");
            else
                SetSystemSettingValue("TownPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "CountyPrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("CountyPrompt", "County");
            else
                SetSystemSettingValue("CountyPrompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "PostcodePrompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("PostcodePrompt", "Postcode");
            else
                SetSystemSettingValue("PostcodePrompt", checkvalue);

            // The category and report-type prompts are copied in the same way, each with its
            // numbered default.
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Category1Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Category1Prompt", "Category 1");
            else
                SetSystemSettingValue("Category1Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Category2Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Category2Prompt", "Category 2");
            else
                SetSystemSettingValue("Category2Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Category3Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Category3Prompt", "Category 3");
            else
                SetSystemSettingValue("Category3Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "Category4Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("Category4Prompt", "Category 4");
            else
                SetSystemSettingValue("Category4Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "ReportType1Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("ReportType1Prompt", "Report Type 1");
            else
                SetSystemSettingValue("ReportType1Prompt", checkvalue);
            // Both expired-property prompts default to "(Undefined)" in the table.
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "ExpiredProperty1Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("ExpiredProperty1Prompt", "(Undefined)");
            else
                SetSystemSettingValue("ExpiredProperty1Prompt", checkvalue);
            checkvalue = ConvertAdapter.ToString(ini.IniReadValue("Application Options", "ExpiredProperty2Prompt"));
            if (String.IsNullOrEmpty(checkvalue))
                SetSystemSettingValue("ExpiredProperty2Prompt", "(Undefined)");
            else
                SetSystemSettingValue("ExpiredProperty2Prompt", checkvalue);
            // The done flag is written last, and only when the copy ran through: a write that
            // fails above throws before this line. Only the table row is set here; the
            // _AlreadySetOrganisationSettingsToDatabase field keeps the value it was loaded with.
            SetSystemSettingValue("AlreadySetOrganisationSettingsToDatabase", "true");


        }
        /// <summary>
        /// Returns the first column of the row found for the name, as text. Any exception from the
        /// query or from reading that column is swallowed and becomes an empty string, so callers
        /// cannot tell a missing row from a failed read.
        /// </summary>
        public string GetSystemSettingValue(string Name)
        {
            try
            {
                // The name passes through SqlHelpers.SafeSqlLiteral before it is placed between
                // quotes in the query text. A DBNull value turns into an empty string through
                // ToString.
                return server.GetDataRow("select [Value] from [System Settings] where [Name] = '" + SqlHelpers.SafeSqlLiteral(Name) + "'")[0].ToString();
            }
            catch
            {
                // Because every failure maps to an empty string, the empty-value defaults in
                // LoadOrganisationSettings and in the getters also cover an unreachable table.
                return string.Empty;
            }
        }
        /// <summary>
        /// Inserts the setting if no row with this name exists, otherwise updates it, so each name
        /// is meant to have at most one row. A failed write is thrown to the caller, so the setters
        /// do not go on to update their fields.
        /// </summary>
        public void SetSystemSettingValue(string Name, string Value)
        {
            try
            {
                // One lookup decides between insert and update. The name is escaped the same way
                // here as in GetSystemSettingValue, so both methods match the same row.
                if (server.GetDataTable("select [Value] from [System Settings] where [Name] = '" + SqlHelpers.SafeSqlLiteral(Name) + "'").Rows.Count == 0)
                {
                    // A new row is created only when the lookup found none. Both the name and the
                    // value are passed through SqlHelpers.SafeSqlLiteral first.
                    server.Execute("insert into [System Settings] ([Name], [Value]) values ('" + SqlHelpers.SafeSqlLiteral(Name) + "', '" + SqlHelpers.SafeSqlLiteral(Value) + "')");
                }
                else
                {
                    // The update targets rows by name, so it changes every row that carries this
                    // name.
                    server.Execute("update [System Settings] set [Value] = '" + SqlHelpers.SafeSqlLiteral(Value) + "' where [Name] = '" + SqlHelpers.SafeSqlLiteral(Name) + "'");
                }
            }
            catch (Exception ex)
            {
                // Wraps the original exception with the setting name, so the caller sees which key
                // failed. The inner exception holds the database error.
                throw new Exception("Unable to save the setting " + Name + ".", ex);
            }
        }
        #endregion
    }
}
