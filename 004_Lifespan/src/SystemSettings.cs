/*
 * Gives the rest of the program one static place to read and change configuration, drawn from
 * three sources. Most properties are plain relays: organisation-wide values go to the
 * OrganisationSettings object, and per-user values, mostly integer list column settings, go to the
 * UserSettings object. Both objects start null and must be assigned before any relaying property
 * is touched. A smaller group of connection and cache properties instead reads and writes named
 * entries through one shared SystemRegistry instance on every access. Constants, the current user,
 * the decent homes mode enum and a shared asset filter with its defaults make up the remaining
 * shared state.
 */
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;


namespace Lifespan
{
    /// <summary>
    /// This class is used to read/write system setting from/to TWO locations, databse and registry
    /// </summary>
    public static class SystemSettings
    {
        /// <summary>
        /// This property delares the username to connect to SQL Server.
        /// </summary>
        public const string SQLServerUsername = "lifespan";

        /// <summary>
        /// This property delares the password to connect to SQL Server.
        /// </summary>
        public const string SQLServerPassword = "<SQL_SERVER_PASSWORD>";

        /// <summary>
        /// This property modifies the overall maximum life span.
        /// </summary>
        public const int MaximumLifespan = 50;

        /// <summary>
        /// This declares the relative address to retrieve all RdSAP 2005 XML files.
        /// </summary>
        public const string RdSAP2005ReportDownload = "http://www.reports-portal.example/members/RetrieveReport.aspx?rrn=";

        /// <summary>
        /// This declares the relative address to retrieve all RdSAP 2009 XML files.
        /// </summary>
        public const string RdSAP2009_991ReportDownload = "https://www.hcrregister.com/searchReport.html?RRN=";

        // Global object    
        public static Lifespan.Core.SystemOrganisationSettings OrganisationSettings = null;
        /// <summary>
        /// Like OrganisationSettings above it, this starts null. Every property from AutoRank down
        /// to ShowReviewNotificationsOnStartup dereferences it, so reading or writing any of them
        /// before it is assigned throws NullReferenceException. The relaying properties keep no
        /// copies, so assigning a different object here changes every per-user value seen through
        /// this class at once.
        /// </summary>
        public static SystemUserSettings UserSettings = null;

        // Systemtry singleton
        private static Lifespan.Core.SystemRegistry systemreg = new SystemRegistry();

        // Current user object         
        public static Lifespan.Transfer_Objects.UserAccount CurrentUser = null;

        /// <summary>
        /// First of the organisation-level relays. The getter and setter forward straight to
        /// OrganisationSettings with no validation, caching or persistence in this class. A change
        /// is visible to the next read at once, but nothing here writes it to the database.
        /// </summary>
        public static string OmniledgerImportFolder
        {
            // Throws NullReferenceException if OrganisationSettings has not been assigned yet. The
            // path is taken as given, so an empty string or a folder that does not exist is stored
            // without complaint.
            set { OrganisationSettings.OmniledgerImportFolder = value; }
            get { return OrganisationSettings.OmniledgerImportFolder; }
        }

        /// <summary>
        /// Kept in a separate field from the import folder, so both may hold the same path; this
        /// class does not compare them.
        /// </summary>
        public static string OmniledgerExportFolder
        {
            set { OrganisationSettings.OmniledgerExportFolder = value; }
            get { return OrganisationSettings.OmniledgerExportFolder; }
        }

        /// <summary>
        /// The three Omniledger export booleans are independent flags. None of them is checked
        /// against whether OmniledgerExportFolder has been set.
        /// </summary>
        public static bool OmniledgerExportDecentHomesCompliance
        {
            set { OrganisationSettings.OmniledgerExportDecentHomesCompliance = value; }
            get { return OrganisationSettings.OmniledgerExportDecentHomesCompliance; }
        }

        /// <summary>
        /// Same relay pattern. A false value set here is stored on the organisation object like any
        /// other value, with no side effect in this class.
        /// </summary>
        public static bool OmniledgerExportAsbestosFlag
        {
            set { OrganisationSettings.OmniledgerExportAsbestosFlag = value; }
            get { return OrganisationSettings.OmniledgerExportAsbestosFlag; }
        }

        public static bool OmniledgerExportSAPScore
        {
            set { OrganisationSettings.OmniledgerExportSAPScore = value; }
            get { return OrganisationSettings.OmniledgerExportSAPScore; }
        }

        /// <summary>
        /// The four Archouse folders are separate fields: property import, rates export,
        /// maintenance export and maintenance import. The maintenance import and export folders can
        /// therefore hold the same path without this class noticing.
        /// </summary>
        public static string ArchousePropertyImportFolder
        {
            set { OrganisationSettings.ArchousePropertyImportFolder = value; }
            get { return OrganisationSettings.ArchousePropertyImportFolder; }
        }

        public static string ArchouseRatesExportFolder
        {
            set { OrganisationSettings.ArchouseRatesExportFolder = value; }
            get { return OrganisationSettings.ArchouseRatesExportFolder; }
        }

        public static string ArchouseMaintenanceExportFolder
        {
            set { OrganisationSettings.ArchouseMaintenanceExportFolder = value; }
            get { return OrganisationSettings.ArchouseMaintenanceExportFolder; }
        }

        /// <summary>
        /// The setter and getter work exactly like the other Archouse folders; no trailing
        /// separator is added or removed, so the string comes back exactly as it was set.
        /// </summary>
        public static string ArchouseMaintenanceImportFolder
        {
            set { OrganisationSettings.ArchouseMaintenanceImportFolder = value; }
            get { return OrganisationSettings.ArchouseMaintenanceImportFolder; }
        }

        /// <summary>
        /// A marker flag stored on the organisation object itself. This class only relays it and
        /// never sets it on its own, so whatever code performs the write it describes must set it.
        /// </summary>
        public static bool AlreadySetOrganisationSettingsToDatabase
        {
            set { OrganisationSettings.AlreadySetOrganisationSettingsToDatabase = value; }
            get { return OrganisationSettings.AlreadySetOrganisationSettingsToDatabase; }
        }

        /// <summary>
        /// The organisation lifespan is relayed without being compared against the MaximumLifespan
        /// constant declared above, so a value of 60 set here is read back as 60. Zero and negative
        /// values pass through unchanged as well.
        /// </summary>
        public static int Lifespan
        {
            set { OrganisationSettings.Lifespan = value; }
            get { return OrganisationSettings.Lifespan; }
        }

        /// <summary>
        /// Relayed as a double with no rounding or range check. This class does not decide whether
        /// the value is a fraction such as 0.035 or a percentage such as 3.5; both are stored as
        /// given.
        /// </summary>
        public static double DiscountRate
        {
            set { OrganisationSettings.DiscountRate = value; }
            get { return OrganisationSettings.DiscountRate; }
        }

        /// <summary>
        /// FinancialDay and FinancialMonth are separate integers with no range check, so a pair
        /// such as day 31 and month 2 can be stored. Building a DateTime from that pair would throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public static int FinancialDay
        {
            set { OrganisationSettings.FinancialDay = value; }
            get { return OrganisationSettings.FinancialDay; }
        }

        /// <summary>
        /// Independent of FinancialDay. Setting the month does not adjust or re-validate a day that
        /// was stored earlier.
        /// </summary>
        public static int FinancialMonth
        {
            set { OrganisationSettings.FinancialMonth = value; }
            get { return OrganisationSettings.FinancialMonth; }
        }

        /// <summary>
        /// RdSap2005Username and RdSap2005Password are relayed unchanged. They are separate from
        /// the SQL Server credentials held in the constants and the registry-backed properties
        /// further down.
        /// </summary>
        public static string RdSap2005Username
        {
            set { OrganisationSettings.RdSap2005Username = value; }
            get { return OrganisationSettings.RdSap2005Username; }
        }

        /// <summary>
        /// Returned exactly as held on the organisation object; this class applies no
        /// transformation in either direction.
        /// </summary>
        public static string RdSap2005Password
        {
            set { OrganisationSettings.RdSap2005Password = value; }
            get { return OrganisationSettings.RdSap2005Password; }
        }

        /// <summary>
        /// Typed as the nested ApplicationMode enum, so code outside this class refers to it as
        /// SystemSettings.ApplicationMode. Any integer cast to the enum is accepted, including
        /// values that match no declared member.
        /// </summary>
        public static ApplicationMode DecentHomesVersion
        {
            set { OrganisationSettings.DecentHomesVersion = value; }
            get { return OrganisationSettings.DecentHomesVersion; }
        }

        /// <summary>
        /// A second marker flag relayed in the same way as
        /// AlreadySetOrganisationSettingsToDatabase. This class never changes it by itself.
        /// </summary>
        public static bool AlreadyFixedDecentHomesReschedule
        {
            set { OrganisationSettings.AlreadyFixedDecentHomesReschedule = value; }
            get { return OrganisationSettings.AlreadyFixedDecentHomesReschedule; }
        }

        /// <summary>
        /// PhotoPath, DocumentPath, SignaturePath, DrawingPath and TempPath are five independent
        /// strings. Nothing here checks that they differ or exist, and each is returned exactly as
        /// it was set.
        /// </summary>
        public static string PhotoPath
        {
            set { OrganisationSettings.PhotoPath = value; }
            get { return OrganisationSettings.PhotoPath; }
        }

        public static string DocumentPath
        {
            set { OrganisationSettings.DocumentPath = value; }
            get { return OrganisationSettings.DocumentPath; }
        }

        public static string SignaturePath
        {
            set { OrganisationSettings.SignaturePath = value; }
            get { return OrganisationSettings.SignaturePath; }
        }

        public static string DrawingPath
        {
            set { OrganisationSettings.DrawingPath = value; }
            get { return OrganisationSettings.DrawingPath; }
        }

        /// <summary>
        /// Relayed like the other paths. This class neither creates nor clears the folder it names.
        /// </summary>
        public static string TempPath
        {
            set { OrganisationSettings.TempPath = value; }
            get { return OrganisationSettings.TempPath; }
        }

        /// <summary>
        /// Holds a name only. It is not combined with PhotoPath or any other folder in this class.
        /// </summary>
        public static string LogoName
        {
            set { OrganisationSettings.LogoName = value; }
            get { return OrganisationSettings.LogoName; }
        }

        /// <summary>
        /// The run of Prompt strings from here down to RoomLocationPrompt are plain relays of
        /// organisation-level strings with no defaults or validation in this class. An empty string
        /// set here is read back as empty.
        /// </summary>
        public static string LifesurveyCustomPrompt
        {
            set { OrganisationSettings.LifesurveyCustomPrompt = value; }
            get { return OrganisationSettings.LifesurveyCustomPrompt; }
        }

        public static string AreaDetailsPrompt
        {
            set { OrganisationSettings.AreaDetailsPrompt = value; }
            get { return OrganisationSettings.AreaDetailsPrompt; }
        }

        /// <summary>
        /// DistrictPrompt, EstatePrompt, BlockPrompt and ArchetypePrompt each use their own field
        /// on the organisation object. Changing one never affects another.
        /// </summary>
        public static string DistrictPrompt
        {
            set { OrganisationSettings.DistrictPrompt = value; }
            get { return OrganisationSettings.DistrictPrompt; }
        }

        public static string EstatePrompt
        {
            set { OrganisationSettings.EstatePrompt = value; }
            get { return OrganisationSettings.EstatePrompt; }
        }

        public static string BlockPrompt
        {
            set { OrganisationSettings.BlockPrompt = value; }
            get { return OrganisationSettings.BlockPrompt; }
        }

        public static string ArchetypePrompt
        {
            set { OrganisationSettings.ArchetypePrompt = value; }
            get { return OrganisationSettings.ArchetypePrompt; }
        }

        /// <summary>
        /// The address prompts from PropertyAddressPrompt to PostcodePrompt are separate fields, so
        /// an address layout change means editing each one individually.
        /// </summary>
        public static string PropertyAddressPrompt
        {
            set { OrganisationSettings.PropertyAddressPrompt = value; }
            get { return OrganisationSettings.PropertyAddressPrompt; }
        }

        public static string UPRNPrompt
        {
            set { OrganisationSettings.UPRNPrompt = value; }
            get { return OrganisationSettings.UPRNPrompt; }
        }

        public static string Address1Prompt
        {
            set { OrganisationSettings.Address1Prompt = value; }
            get { return OrganisationSettings.Address1Prompt; }
        }

        public static string Address2Prompt
        {
            set { OrganisationSettings.Address2Prompt = value; }
            get { return OrganisationSettings.Address2Prompt; }
        }

        public static string TownPrompt
        {
            set { OrganisationSettings.TownPrompt = value; }
            get { return OrganisationSettings.TownPrompt; }
        }

        public static string CountyPrompt
        {
            set { OrganisationSettings.CountyPrompt = value; }
            get { return OrganisationSettings.CountyPrompt; }
        }

        public static string PostcodePrompt
        {
            set { OrganisationSettings.PostcodePrompt = value; }
            get { return OrganisationSettings.PostcodePrompt; }
        }

        /// <summary>
        /// Category1Prompt to Category4Prompt are four named fields, not an indexed collection. A
        /// fifth category would need a new property both here and on the organisation settings
        /// object.
        /// </summary>
        public static string Category1Prompt
        {
            set { OrganisationSettings.Category1Prompt = value; }
            get { return OrganisationSettings.Category1Prompt; }
        }

        public static string Category2Prompt
        {
            set { OrganisationSettings.Category2Prompt = value; }
            get { return OrganisationSettings.Category2Prompt; }
        }

        public static string Category3Prompt
        {
            set { OrganisationSettings.Category3Prompt = value; }
            get { return OrganisationSettings.Category3Prompt; }
        }

        public static string Category4Prompt
        {
            set { OrganisationSettings.Category4Prompt = value; }
            get { return OrganisationSettings.Category4Prompt; }
        }

        /// <summary>
        /// Only a single numbered report type prompt exists. It is relayed like the others.
        /// </summary>
        public static string ReportType1Prompt
        {
            set { OrganisationSettings.ReportType1Prompt = value; }
            get { return OrganisationSettings.ReportType1Prompt; }
        }

        /// <summary>
        /// ExpiredProperty1Prompt and ExpiredProperty2Prompt are two independent fields relayed
        /// unchanged.
        /// </summary>
        public static string ExpiredProperty1Prompt
        {
            set { OrganisationSettings.ExpiredProperty1Prompt = value; }
            get { return OrganisationSettings.ExpiredProperty1Prompt; }
        }

        public static string ExpiredProperty2Prompt
        {
            set { OrganisationSettings.ExpiredProperty2Prompt = value; }
            get { return OrganisationSettings.ExpiredProperty2Prompt; }
        }

        /// <summary>
        /// Analysis1Prompt to Analysis4Prompt follow the same fixed four-field layout as the
        /// category prompts.
        /// </summary>
        public static string Analysis1Prompt
        {
            set { OrganisationSettings.Analysis1Prompt = value; }
            get { return OrganisationSettings.Analysis1Prompt; }
        }

        public static string Analysis2Prompt
        {
            set { OrganisationSettings.Analysis2Prompt = value; }
            get { return OrganisationSettings.Analysis2Prompt; }
        }

        public static string Analysis3Prompt
        {
            set { OrganisationSettings.Analysis3Prompt = value; }
            get { return OrganisationSettings.Analysis3Prompt; }
        }

        public static string Analysis4Prompt
        {
            set { OrganisationSettings.Analysis4Prompt = value; }
            get { return OrganisationSettings.Analysis4Prompt; }
        }

        /// <summary>
        /// FloorNumberPrompt and RoomLocationPrompt close the run of prompts. Like the rest, each
        /// is stored and returned as given.
        /// </summary>
        public static string FloorNumberPrompt
        {
            set { OrganisationSettings.FloorNumberPrompt = value; }
            get { return OrganisationSettings.FloorNumberPrompt; }
        }

        public static string RoomLocationPrompt
        {
            set { OrganisationSettings.RoomLocationPrompt = value; }
            get { return OrganisationSettings.RoomLocationPrompt; }
        }

        /// <summary>
        /// ProjectManagementUserName and ProjectManagementPassword are a third pair of credentials,
        /// separate from the SQL Server and RdSap2005 ones. They are relayed without
        /// transformation.
        /// </summary>
        public static string ProjectManagementUserName
        {
            set { OrganisationSettings.ProjectManagementUserName = value; }
            get { return OrganisationSettings.ProjectManagementUserName; }
        }

        public static string ProjectManagementPassword
        {
            set { OrganisationSettings.ProjectManagementPassword = value; }
            get { return OrganisationSettings.ProjectManagementPassword; }
        }

        /// <summary>
        /// ProjectManagementStartupImportCheck and ProjectManagementCyclicalFutureWorkUpdate are
        /// only relayed. This class never reads them to decide anything itself.
        /// </summary>
        public static bool ProjectManagementStartupImportCheck
        {
            set { OrganisationSettings.ProjectManagementStartupImportCheck = value; }
            get { return OrganisationSettings.ProjectManagementStartupImportCheck; }
        }

        public static bool ProjectManagementCyclicalFutureWorkUpdate
        {
            set { OrganisationSettings.ProjectManagementCyclicalFutureWorkUpdate = value; }
            get { return OrganisationSettings.ProjectManagementCyclicalFutureWorkUpdate; }
        }

        /// <summary>
        /// First of the per-user relays. These dereference UserSettings rather than
        /// OrganisationSettings, so they throw NullReferenceException while UserSettings is null
        /// even if the organisation object is already loaded.
        /// </summary>
        public static bool AutoRank
        {
            set { UserSettings.AutoRank = value; }
            get { return UserSettings.AutoRank; }
        }

        /// <summary>
        /// An integer passed through with no range check, so zero or a negative number of years is
        /// stored as given.
        /// </summary>
        public static int PropertyAppraisalEndYears
        {
            set { UserSettings.PropertyAppraisalEndYears = value; }
            get { return UserSettings.PropertyAppraisalEndYears; }
        }

        /// <summary>
        /// PropertyAppraisalInvestmentRanking, PropertyAppraisalStandardRanking and
        /// PropertyAppraisalRdSAPRanking are independent booleans. Nothing here makes them
        /// exclusive, so all three can be true at once.
        /// </summary>
        public static bool PropertyAppraisalInvestmentRanking
        {
            set { UserSettings.PropertyAppraisalInvestmentRanking = value; }
            get { return UserSettings.PropertyAppraisalInvestmentRanking; }
        }

        public static bool PropertyAppraisalStandardRanking
        {
            set { UserSettings.PropertyAppraisalStandardRanking = value; }
            get { return UserSettings.PropertyAppraisalStandardRanking; }
        }

        public static bool PropertyAppraisalRdSAPRanking
        {
            set { UserSettings.PropertyAppraisalRdSAPRanking = value; }
            get { return UserSettings.PropertyAppraisalRdSAPRanking; }
        }

        /// <summary>
        /// The many Column properties from here on are integers relayed to UserSettings. This class
        /// gives them no unit and checks no range, so 0 or a negative number is stored as given.
        /// </summary>
        public static int AddressListColumn1
        {
            set { UserSettings.AddressListColumn1 = value; }
            get { return UserSettings.AddressListColumn1; }
        }

        public static int AddressListColumn2
        {
            set { UserSettings.AddressListColumn2 = value; }
            get { return UserSettings.AddressListColumn2; }
        }

        public static int AddressListColumn3
        {
            set { UserSettings.AddressListColumn3 = value; }
            get { return UserSettings.AddressListColumn3; }
        }

        public static int AddressListColumn4
        {
            set { UserSettings.AddressListColumn4 = value; }
            get { return UserSettings.AddressListColumn4; }
        }

        /// <summary>
        /// The property summary series are numbered separately: two attribute list columns, then
        /// four planned maintenance list columns.
        /// </summary>
        public static int PropertySummaryAttributeListColumn1
        {
            set { UserSettings.PropertySummaryAttributeListColumn1 = value; }
            get { return UserSettings.PropertySummaryAttributeListColumn1; }
        }

        public static int PropertySummaryAttributeListColumn2
        {
            set { UserSettings.PropertySummaryAttributeListColumn2 = value; }
            get { return UserSettings.PropertySummaryAttributeListColumn2; }
        }

        public static int PropertySummaryPlannedMaintenanceListColumn1
        {
            set { UserSettings.PropertySummaryPlannedMaintenanceListColumn1 = value; }
            get { return UserSettings.PropertySummaryPlannedMaintenanceListColumn1; }
        }

        public static int PropertySummaryPlannedMaintenanceListColumn2
        {
            set { UserSettings.PropertySummaryPlannedMaintenanceListColumn2 = value; }
            get { return UserSettings.PropertySummaryPlannedMaintenanceListColumn2; }
        }

        public static int PropertySummaryPlannedMaintenanceListColumn3
        {
            set { UserSettings.PropertySummaryPlannedMaintenanceListColumn3 = value; }
            get { return UserSettings.PropertySummaryPlannedMaintenanceListColumn3; }
        }

        public static int PropertySummaryPlannedMaintenanceListColumn4
        {
            set { UserSettings.PropertySummaryPlannedMaintenanceListColumn4 = value; }
            get { return UserSettings.PropertySummaryPlannedMaintenanceListColumn4; }
        }

        /// <summary>
        /// PropertyAttributeListColumn1 and PropertyAttributeListColumn2 use their own fields,
        /// distinct from the PropertySummaryAttributeListColumn pair above.
        /// </summary>
        public static int PropertyAttributeListColumn1
        {
            set { UserSettings.PropertyAttributeListColumn1 = value; }
            get { return UserSettings.PropertyAttributeListColumn1; }
        }

        public static int PropertyAttributeListColumn2
        {
            set { UserSettings.PropertyAttributeListColumn2 = value; }
            get { return UserSettings.PropertyAttributeListColumn2; }
        }

        /// <summary>
        /// PlannedMaintenanceColumn1 to 5 continue as 6 to 8 further down, after the data columns.
        /// Declaration order has no effect in C#, so nothing depends on the split.
        /// </summary>
        public static int PlannedMaintenanceColumn1
        {
            set { UserSettings.PlannedMaintenanceColumn1 = value; }
            get { return UserSettings.PlannedMaintenanceColumn1; }
        }

        public static int PlannedMaintenanceColumn2
        {
            set { UserSettings.PlannedMaintenanceColumn2 = value; }
            get { return UserSettings.PlannedMaintenanceColumn2; }
        }

        public static int PlannedMaintenanceColumn3
        {
            set { UserSettings.PlannedMaintenanceColumn3 = value; }
            get { return UserSettings.PlannedMaintenanceColumn3; }
        }

        public static int PlannedMaintenanceColumn4
        {
            set { UserSettings.PlannedMaintenanceColumn4 = value; }
            get { return UserSettings.PlannedMaintenanceColumn4; }
        }

        public static int PlannedMaintenanceColumn5
        {
            set { UserSettings.PlannedMaintenanceColumn5 = value; }
            get { return UserSettings.PlannedMaintenanceColumn5; }
        }

        /// <summary>
        /// PlannedMaintenanceDataColumn1 to 7 form a series of seven, separate from the eight
        /// PlannedMaintenanceColumn values. Matching numbers in the two series refer to different
        /// fields.
        /// </summary>
        public static int PlannedMaintenanceDataColumn1
        {
            set { UserSettings.PlannedMaintenanceDataColumn1 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn1; }
        }

        public static int PlannedMaintenanceDataColumn2
        {
            set { UserSettings.PlannedMaintenanceDataColumn2 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn2; }
        }

        public static int PlannedMaintenanceDataColumn3
        {
            set { UserSettings.PlannedMaintenanceDataColumn3 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn3; }
        }

        public static int PlannedMaintenanceDataColumn4
        {
            set { UserSettings.PlannedMaintenanceDataColumn4 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn4; }
        }

        public static int PlannedMaintenanceDataColumn5
        {
            set { UserSettings.PlannedMaintenanceDataColumn5 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn5; }
        }

        public static int PlannedMaintenanceDataColumn6
        {
            set { UserSettings.PlannedMaintenanceDataColumn6 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn6; }
        }

        public static int PlannedMaintenanceDataColumn7
        {
            set { UserSettings.PlannedMaintenanceDataColumn7 = value; }
            get { return UserSettings.PlannedMaintenanceDataColumn7; }
        }

        /// <summary>
        /// Continues the PlannedMaintenanceColumn series begun above with 1 to 5.
        /// </summary>
        public static int PlannedMaintenanceColumn6
        {
            set { UserSettings.PlannedMaintenanceColumn6 = value; }
            get { return UserSettings.PlannedMaintenanceColumn6; }
        }

        public static int PlannedMaintenanceColumn7
        {
            set { UserSettings.PlannedMaintenanceColumn7 = value; }
            get { return UserSettings.PlannedMaintenanceColumn7; }
        }

        public static int PlannedMaintenanceColumn8
        {
            set { UserSettings.PlannedMaintenanceColumn8 = value; }
            get { return UserSettings.PlannedMaintenanceColumn8; }
        }

        /// <summary>
        /// AsbestosHeaderColumn1 to 6 are relayed one to one to same-named members of UserSettings.
        /// </summary>
        public static int AsbestosHeaderColumn1
        {
            set { UserSettings.AsbestosHeaderColumn1 = value; }
            get { return UserSettings.AsbestosHeaderColumn1; }
        }

        public static int AsbestosHeaderColumn2
        {
            set { UserSettings.AsbestosHeaderColumn2 = value; }
            get { return UserSettings.AsbestosHeaderColumn2; }
        }

        public static int AsbestosHeaderColumn3
        {
            set { UserSettings.AsbestosHeaderColumn3 = value; }
            get { return UserSettings.AsbestosHeaderColumn3; }
        }

        public static int AsbestosHeaderColumn4
        {
            set { UserSettings.AsbestosHeaderColumn4 = value; }
            get { return UserSettings.AsbestosHeaderColumn4; }
        }

        public static int AsbestosHeaderColumn5
        {
            set { UserSettings.AsbestosHeaderColumn5 = value; }
            get { return UserSettings.AsbestosHeaderColumn5; }
        }

        public static int AsbestosHeaderColumn6
        {
            set { UserSettings.AsbestosHeaderColumn6 = value; }
            get { return UserSettings.AsbestosHeaderColumn6; }
        }

        /// <summary>
        /// ApplianceColumn1 to 7 are relayed in the same one-to-one way.
        /// </summary>
        public static int ApplianceColumn1
        {
            set { UserSettings.ApplianceColumn1 = value; }
            get { return UserSettings.ApplianceColumn1; }
        }

        public static int ApplianceColumn2
        {
            set { UserSettings.ApplianceColumn2 = value; }
            get { return UserSettings.ApplianceColumn2; }
        }

        public static int ApplianceColumn3
        {
            set { UserSettings.ApplianceColumn3 = value; }
            get { return UserSettings.ApplianceColumn3; }
        }

        public static int ApplianceColumn4
        {
            set { UserSettings.ApplianceColumn4 = value; }
            get { return UserSettings.ApplianceColumn4; }
        }

        public static int ApplianceColumn5
        {
            set { UserSettings.ApplianceColumn5 = value; }
            get { return UserSettings.ApplianceColumn5; }
        }

        public static int ApplianceColumn6
        {
            set { UserSettings.ApplianceColumn6 = value; }
            get { return UserSettings.ApplianceColumn6; }
        }

        public static int ApplianceColumn7
        {
            set { UserSettings.ApplianceColumn7 = value; }
            get { return UserSettings.ApplianceColumn7; }
        }

        /// <summary>
        /// The FireHeaderColumn series runs from 1 to 29. It is interrupted by columnHeader2 and
        /// columnHeader3, which use their own fields and are not aliases of FireHeaderColumn2 or
        /// FireHeaderColumn3.
        /// </summary>
        public static int FireHeaderColumn1
        {
            set { UserSettings.FireHeaderColumn1 = value; }
            get { return UserSettings.FireHeaderColumn1; }
        }

        public static int FireHeaderColumn2
        {
            set { UserSettings.FireHeaderColumn2 = value; }
            get { return UserSettings.FireHeaderColumn2; }
        }

        public static int FireHeaderColumn3
        {
            set { UserSettings.FireHeaderColumn3 = value; }
            get { return UserSettings.FireHeaderColumn3; }
        }

        /// <summary>
        /// The lower-case name is relayed to a member with the same name on UserSettings. Renaming
        /// either side means keeping the two in step.
        /// </summary>
        public static int columnHeader2
        {
            set { UserSettings.columnHeader2 = value; }
            get { return UserSettings.columnHeader2; }
        }

        public static int columnHeader3
        {
            set { UserSettings.columnHeader3 = value; }
            get { return UserSettings.columnHeader3; }
        }

        public static int FireHeaderColumn4
        {
            set { UserSettings.FireHeaderColumn4 = value; }
            get { return UserSettings.FireHeaderColumn4; }
        }

        public static int FireHeaderColumn5
        {
            set { UserSettings.FireHeaderColumn5 = value; }
            get { return UserSettings.FireHeaderColumn5; }
        }

        public static int FireHeaderColumn6
        {
            set { UserSettings.FireHeaderColumn6 = value; }
            get { return UserSettings.FireHeaderColumn6; }
        }

        public static int FireHeaderColumn7
        {
            set { UserSettings.FireHeaderColumn7 = value; }
            get { return UserSettings.FireHeaderColumn7; }
        }

        public static int FireHeaderColumn8
        {
            set { UserSettings.FireHeaderColumn8 = value; }
            get { return UserSettings.FireHeaderColumn8; }
        }

        public static int FireHeaderColumn9
        {
            set { UserSettings.FireHeaderColumn9 = value; }
            get { return UserSettings.FireHeaderColumn9; }
        }

        /// <summary>
        /// FireHeaderColumn10 onward follow the same pattern; each number maps to its own field
        /// with nothing shared between them.
        /// </summary>
        public static int FireHeaderColumn10
        {
            set { UserSettings.FireHeaderColumn10 = value; }
            get { return UserSettings.FireHeaderColumn10; }
        }

        public static int FireHeaderColumn11
        {
            set { UserSettings.FireHeaderColumn11 = value; }
            get { return UserSettings.FireHeaderColumn11; }
        }

        public static int FireHeaderColumn12
        {
            set { UserSettings.FireHeaderColumn12 = value; }
            get { return UserSettings.FireHeaderColumn12; }
        }

        public static int FireHeaderColumn13
        {
            set { UserSettings.FireHeaderColumn13 = value; }
            get { return UserSettings.FireHeaderColumn13; }
        }

        public static int FireHeaderColumn14
        {
            set { UserSettings.FireHeaderColumn14 = value; }
            get { return UserSettings.FireHeaderColumn14; }
        }

        public static int FireHeaderColumn15
        {
            set { UserSettings.FireHeaderColumn15 = value; }
            get { return UserSettings.FireHeaderColumn15; }
        }

        public static int FireHeaderColumn16
        {
            set { UserSettings.FireHeaderColumn16 = value; }
            get { return UserSettings.FireHeaderColumn16; }
        }

        public static int FireHeaderColumn17
        {
            set { UserSettings.FireHeaderColumn17 = value; }
            get { return UserSettings.FireHeaderColumn17; }
        }

        public static int FireHeaderColumn18
        {
            set { UserSettings.FireHeaderColumn18 = value; }
            get { return UserSettings.FireHeaderColumn18; }
        }

        public static int FireHeaderColumn19
        {
            set { UserSettings.FireHeaderColumn19 = value; }
            get { return UserSettings.FireHeaderColumn19; }
        }

        public static int FireHeaderColumn20
        {
            set { UserSettings.FireHeaderColumn20 = value; }
            get { return UserSettings.FireHeaderColumn20; }
        }

        public static int FireHeaderColumn21
        {
            set { UserSettings.FireHeaderColumn21 = value; }
            get { return UserSettings.FireHeaderColumn21; }
        }

        public static int FireHeaderColumn22
        {
            set { UserSettings.FireHeaderColumn22 = value; }
            get { return UserSettings.FireHeaderColumn22; }
        }

        public static int FireHeaderColumn23
        {
            set { UserSettings.FireHeaderColumn23 = value; }
            get { return UserSettings.FireHeaderColumn23; }
        }

        public static int FireHeaderColumn24
        {
            set { UserSettings.FireHeaderColumn24 = value; }
            get { return UserSettings.FireHeaderColumn24; }
        }

        public static int FireHeaderColumn25
        {
            set { UserSettings.FireHeaderColumn25 = value; }
            get { return UserSettings.FireHeaderColumn25; }
        }

        public static int FireHeaderColumn26
        {
            set { UserSettings.FireHeaderColumn26 = value; }
            get { return UserSettings.FireHeaderColumn26; }
        }

        public static int FireHeaderColumn27
        {
            set { UserSettings.FireHeaderColumn27 = value; }
            get { return UserSettings.FireHeaderColumn27; }
        }

        public static int FireHeaderColumn28
        {
            set { UserSettings.FireHeaderColumn28 = value; }
            get { return UserSettings.FireHeaderColumn28; }
        }

        public static int FireHeaderColumn29
        {
            set { UserSettings.FireHeaderColumn29 = value; }
            get { return UserSettings.FireHeaderColumn29; }
        }

        /// <summary>
        /// WaterSampleListColumn1 to 7 are relayed to UserSettings like the other list columns.
        /// </summary>
        public static int WaterSampleListColumn1
        {
            set { UserSettings.WaterSampleListColumn1 = value; }
            get { return UserSettings.WaterSampleListColumn1; }
        }

        public static int WaterSampleListColumn2
        {
            set { UserSettings.WaterSampleListColumn2 = value; }
            get { return UserSettings.WaterSampleListColumn2; }
        }

        public static int WaterSampleListColumn3
        {
            set { UserSettings.WaterSampleListColumn3 = value; }
            get { return UserSettings.WaterSampleListColumn3; }
        }

        public static int WaterSampleListColumn4
        {
            set { UserSettings.WaterSampleListColumn4 = value; }
            get { return UserSettings.WaterSampleListColumn4; }
        }

        public static int WaterSampleListColumn5
        {
            set { UserSettings.WaterSampleListColumn5 = value; }
            get { return UserSettings.WaterSampleListColumn5; }
        }

        public static int WaterSampleListColumn6
        {
            set { UserSettings.WaterSampleListColumn6 = value; }
            get { return UserSettings.WaterSampleListColumn6; }
        }

        public static int WaterSampleListColumn7
        {
            set { UserSettings.WaterSampleListColumn7 = value; }
            get { return UserSettings.WaterSampleListColumn7; }
        }

        /// <summary>
        /// WaterMeasureListColumn1 to 7 form a separate series of seven, independent of the sample
        /// columns.
        /// </summary>
        public static int WaterMeasureListColumn1
        {
            set { UserSettings.WaterMeasureListColumn1 = value; }
            get { return UserSettings.WaterMeasureListColumn1; }
        }

        public static int WaterMeasureListColumn2
        {
            set { UserSettings.WaterMeasureListColumn2 = value; }
            get { return UserSettings.WaterMeasureListColumn2; }
        }

        public static int WaterMeasureListColumn3
        {
            set { UserSettings.WaterMeasureListColumn3 = value; }
            get { return UserSettings.WaterMeasureListColumn3; }
        }

        public static int WaterMeasureListColumn4
        {
            set { UserSettings.WaterMeasureListColumn4 = value; }
            get { return UserSettings.WaterMeasureListColumn4; }
        }

        public static int WaterMeasureListColumn5
        {
            set { UserSettings.WaterMeasureListColumn5 = value; }
            get { return UserSettings.WaterMeasureListColumn5; }
        }

        public static int WaterMeasureListColumn6
        {
            set { UserSettings.WaterMeasureListColumn6 = value; }
            get { return UserSettings.WaterMeasureListColumn6; }
        }

        public static int WaterMeasureListColumn7
        {
            set { UserSettings.WaterMeasureListColumn7 = value; }
            get { return UserSettings.WaterMeasureListColumn7; }
        }

        /// <summary>
        /// WaterEventListColumn1 to 5 form the shortest of the water series.
        /// </summary>
        public static int WaterEventListColumn1
        {
            set { UserSettings.WaterEventListColumn1 = value; }
            get { return UserSettings.WaterEventListColumn1; }
        }

        public static int WaterEventListColumn2
        {
            set { UserSettings.WaterEventListColumn2 = value; }
            get { return UserSettings.WaterEventListColumn2; }
        }

        public static int WaterEventListColumn3
        {
            set { UserSettings.WaterEventListColumn3 = value; }
            get { return UserSettings.WaterEventListColumn3; }
        }

        public static int WaterEventListColumn4
        {
            set { UserSettings.WaterEventListColumn4 = value; }
            get { return UserSettings.WaterEventListColumn4; }
        }

        public static int WaterEventListColumn5
        {
            set { UserSettings.WaterEventListColumn5 = value; }
            get { return UserSettings.WaterEventListColumn5; }
        }

        /// <summary>
        /// SummaryWindowHidden, ClassicSearch and ShowReviewNotificationsOnStartup are the last
        /// per-user relays. They are plain booleans with no side effects in this class.
        /// </summary>
        public static bool SummaryWindowHidden
        {
            set { UserSettings.SummaryWindowHidden = value; }
            get { return UserSettings.SummaryWindowHidden; }
        }

        public static bool ClassicSearch
        {
            set { UserSettings.ClassicSearch = value; }
            get { return UserSettings.ClassicSearch; }
        }

        public static bool ShowReviewNotificationsOnStartup
        {
            set { UserSettings.ShowReviewNotificationsOnStartup = value; }
            get { return UserSettings.ShowReviewNotificationsOnStartup; }
        }

        /// <summary>
        /// This property modifies the IP Address of the SQL Server instance. It writes to and from the registry.
        /// </summary>
        public static string SQLServer
        {
            // Writes straight to the registry entry named SQLServer with no trimming or
            // validation, so an empty string is written as is. Changing the key text here would
            // leave values already stored under the old name unreadable through this property.
            set 
			{ 
                systemreg.WriteConfiguration("SQLServer",  value ); 
            }
            get 
            { 
                // Reads the entry again through systemreg on every call; this class keeps no
                // cached copy. The returned object is turned into a string with
                // ConvertAdapter.ToString.
                return ConvertAdapter.ToString(systemreg.ReadConfiguration("SQLServer")); 
            }
        }

        /// <summary>
        /// This property modifies the name of the SQL Server database. It writes to and from the registry.
        /// </summary>
        public static string SQLDatabase
        {
            set 
			{ 
                // Values of two characters or fewer, such as ls, are ignored and the stored entry
                // is left as it was. A null value throws NullReferenceException here.
                if (value.Length > 2)
                {
                    // Drops the first two characters whatever they are. For example, lsHousing
                    // stores Housing, but dbHousing also stores Housing and reads back as
                    // lsHousing.
                    systemreg.WriteConfiguration(
                        "SQLDatabase", value.Substring(2, value.Length - 2));
                }
            }
            get 
            { 
                // Prefixes ls to the stored text, so stored Housing reads as lsHousing. A set
                // followed by a get gives back the same string only when the value set began with
                // ls.
                return "ls" + ConvertAdapter.ToString(systemreg.ReadConfiguration("SQLDatabase")); 
            }
        }

        /// <summary>
        /// This property modifies the username of who is connecting to SQL Server. It writes to and from the registry.
        /// </summary>
        public static string SQLUsername
        {
            set
            {
                // Stored under its own registry key, separate from the SQLServerUsername constant.
                // This class does not choose between the two.
                systemreg.WriteConfiguration("SQLUsername", value);
            }
            get
            {
                // Read fresh from the registry on each call, like the other registry-backed
                // properties.
                return ConvertAdapter.ToString(systemreg.ReadConfiguration("SQLUsername"));
            }
        }

        /// <summary>
        /// This property modifies the password of who is connecting to SQL Server. It writes to and from the registry.
        /// </summary>
        public static string SQLPassword
        {
            set
            {
                // Written to the registry exactly as given; this class applies no transformation
                // before storing it.
                systemreg.WriteConfiguration("SQLPassword", value);
            }
            get
            {
                // Returned exactly as ConvertAdapter.ToString renders the stored entry.
                return ConvertAdapter.ToString(systemreg.ReadConfiguration("SQLPassword"));
            }
        }

        /// <summary>
        /// This property modifies the path of the server cache. It writes to and from the registry.
        /// </summary>
        public static string ServerCache
        {
            set
            {
                // ServerCache and DatabaseCache are registry-backed paths stored under their own
                // keys. They are not related to the organisation paths relayed above.
                systemreg.WriteConfiguration("ServerCache", value);
            }
            get
            {
                return ConvertAdapter.ToString(systemreg.ReadConfiguration("ServerCache"));
            }
        }

        /// <summary>
        /// This property modifies the path of the database cache. It writes to and from the registry.
        /// </summary>
        public static string DatabaseCache
        {
            set
            {
                systemreg.WriteConfiguration("DatabaseCache", value);
            }
            get
            {
                // Like every registry-backed getter, this performs a registry read on each access,
                // so a loop over it repeats the read.
                return ConvertAdapter.ToString(systemreg.ReadConfiguration("DatabaseCache"));
            }
        }

        /// <summary>
        /// This storage class defines what object types should be included in lists
        /// </summary>
        public class FilterAssetTypes
        {
            #region Variables

            /// <summary>
            /// Public mutable fields, so any holder of an instance, including the shared
            /// CurrentAssetFilter, can change them directly. The nine Include flags start here.
            /// </summary>
            public bool IncludeEstate;
            public bool IncludeBlock;
            public bool IncludeDwelling;
            public bool IncludeRoom;
            public bool IncludeSurveyed;
            public bool IncludeCloned;
            public bool IncludePartial;
            public bool IncludeAddressOnly;
            public bool IncludeEditedCopy;
            /// <summary>
            /// The seven Exclude flags start here. SetToDefaults gives them the opposite default to
            /// the Include flags.
            /// </summary>
            public bool ExcludeOther;
            public bool ExcludeLeased;
            public bool ExcludeSold;
            public bool ExcludeDemolished;
            public bool ExcludeTransfered;
            public bool ExcludeExpired1;
            public bool ExcludeExpired2;

            #endregion

            /// <summary>
            /// The constructor delegates to SetToDefaults, so a new instance and a reset one always
            /// start from the same values.
            /// </summary>
            public FilterAssetTypes()
            {
                this.SetToDefaults();
            }

            /// <summary>
            /// This function resets all flags to defaults.
            /// </summary>
            public void SetToDefaults()
            {
                // Defaults: all nine Include flags become true, and the seven Exclude flags below
                // become false.
                this.IncludeEstate = true;
                this.IncludeBlock = true;
                this.IncludeDwelling = true;
                this.IncludeRoom = true;
                this.IncludeSurveyed = true;
                this.IncludeCloned = true;
                this.IncludePartial = true;
                this.IncludeAddressOnly = true;
                this.IncludeEditedCopy = true;
                // All Exclude flags are cleared, so after a reset no Exclude flag is set.
                this.ExcludeOther = false;
                this.ExcludeLeased = false;
                this.ExcludeSold = false;
                this.ExcludeDemolished = false;
                this.ExcludeTransfered = false;
                this.ExcludeExpired1 = false;
                this.ExcludeExpired2 = false;
            }
        }

        /// <summary>
        /// This enumerator declares what version of Decent Homes the user is using. 
        /// </summary>
        public enum ApplicationMode
        {
            /// <summary>
            /// The members take implicit values 0 to 4 in declaration order. Inserting or
            /// reordering members changes the number behind every later one, which matters wherever
            /// a mode is kept as an integer.
            /// </summary>
            DH1,
            DH2,
            WHQS,
            HHSRS,
			Ecohomes,
        }

        /// <summary>
        /// One shared instance is created with defaults during static initialisation, and every
        /// caller sees that same object. The field is not readonly, so assigning a new instance
        /// leaves code that still holds the old reference working on the old object; calling
        /// SetToDefaults resets the shared one in place.
        /// </summary>
        public static FilterAssetTypes CurrentAssetFilter = new FilterAssetTypes();
    }
}
