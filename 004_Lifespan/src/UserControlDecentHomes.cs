/*
 * Builds a compliance breakdown report covering every dwelling that matches a fixed asset filter
 * and has a Decent Homes 2 survey row. The menu handler runs one SQL query that joins properties
 * to districts, estates and Decent Homes 2 data, with HHSRS data joined where it exists. It copies
 * each result row into a report table, turning flags into Yes/No and Poor/Good text and adding
 * derived columns: failure within five years, HHSRS counts and costs, and a failure year for each
 * flagged component. A second query finds dwellings the district or estate joins drop, and a
 * warning names them before the table is exported. GetDH2FailYear picks either the wall-and-roof
 * rule or the general rule for each component, and ParseCondition formats condition flags.
 */
using System;
using System.Data;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;

namespace Lifespan
{
    public partial class UserControlDecentHomes : UserControl
    {
        /// <summary>
        /// Form controls for the Decent Homes 2 components. Key items are numbered 1 to 11 and
        /// Other items 1 to 3, and each number has a flag, a poor-condition flag, an age box and a
        /// cost box. The names match the Decent Homes 2 column names in the report query.
        /// </summary>
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key7;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor7;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key6;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor6;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key5;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor5;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key4;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key2;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor2;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key1;
        /// <summary>
        /// Cost boxes for key components 1 to 4; the boxes for components 5 to 11 and the Other
        /// items are declared further down.
        /// </summary>
        private TextBox DH2Key4Cost;
        private TextBox DH2Key3Cost;
        private TextBox DH2Key2Cost;
        private TextBox DH2Key1Cost;
        /// <summary>
        /// Age boxes are text fields, and the report passes ages to GetDH2FailYear as strings as
        /// well.
        /// </summary>
        private TextBox DH2KeyAge1;
        private TextBox DH2KeyAge2;
        private TextBox DH2KeyAge3;
        private TextBox DH2KeyAge4;
        private TextBox DH2KeyAge5;
        private TextBox DH2KeyAge6;
        private TextBox DH2KeyAge7;
        private TextBox DH2KeyAge8;
        private TextBox DH2KeyAge9;
        private TextBox DH2KeyAge10;
        private TextBox DH2KeyAge11;
        /// <summary>
        /// Ages for the three Other items, which the report labels as kitchen, bathroom and central
        /// heating.
        /// </summary>
        private TextBox DH2OtherAge1;
        private TextBox DH2OtherAge2;
        private TextBox DH2OtherAge3;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor1;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor3;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor4;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key3;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor8;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor9;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key8;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor10;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2KeyPoor11;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key9;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key10;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Key11;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2OtherPoor1;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Other1;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2OtherPoor2;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Other2;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2OtherPoor3;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Other3;
        private TextBox DH2Key5Cost;
        private TextBox DH2Key6Cost;
        private TextBox DH2Key7Cost;
        private TextBox DH2Key8Cost;
        private TextBox DH2Key9Cost;
        private TextBox DH2Key10Cost;
        private TextBox DH2Key11Cost;
        private TextBox DH2Other1Cost;
        private TextBox DH2Other2Cost;
        private TextBox DH2Other3Cost;
        /// <summary>
        /// Total and compliance controls for the DH2, DH3 and DH4 criteria and for the overall
        /// result, in the same order as the matching report columns.
        /// </summary>
        private TextBox DH2TotalCost;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH2Compliant;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH3Compliant;
        private TextBox DH3TotalCost;
        private Lifespan.Custom_Controls.EnhancedCheckBox DH4Compliant;
        private TextBox DH4TotalCost;
        private Lifespan.Custom_Controls.EnhancedCheckBox Compliant;
        private TextBox TotalCost;
        int PropertyCode = -1;
        private TextBox DwellingType;
        /// <summary>
        /// Shows whether HHSRS passes; in the report this value is computed from the HHSRS columns
        /// by GetHHSRSSevereRisksCompliant, not read from a stored column.
        /// </summary>
        private Lifespan.Custom_Controls.EnhancedCheckBox HHSRSCompliant;

        /// <summary>
        /// Handles the compliance breakdown menu item: queries, builds one report row per result
        /// row, warns about dwellings the joins left out, then exports. Any failure after the
        /// connection is created is reported through Utilities.HandleException, and no export
        /// happens.
        /// </summary>
        private void complianceBreakdownToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Created before the try so the finally block can dispose it; if creation itself
            // throws, the catch below does not handle it.
            Lifespan.Common.SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                // Shows the wait cursor during the query and row building; the finally block
                // restores it on both success and failure.
                Cursor = Cursors.WaitCursor;

                // SetToDefaults runs first so any filter option not set below keeps its default.
                // The settings then limit the report to dwellings, excluding estates, blocks,
                // non-dwellings and leased, sold, demolished, transferred and both expired
                // categories. ExcludeOther is false, so those assets stay in.
                FilterAssetTypes FilterAssetTypes = new FilterAssetTypes();
                FilterAssetTypes.SetToDefaults();
                FilterAssetTypes.IncludeEstate = false;
                FilterAssetTypes.IncludeBlock = false;
                FilterAssetTypes.IncludeDwelling = true;
                FilterAssetTypes.IncludeNonDwelling = false;
                FilterAssetTypes.ExcludeOther = false;
                FilterAssetTypes.ExcludeLeased = true;
                FilterAssetTypes.ExcludeSold = true;
                FilterAssetTypes.ExcludeDemolished = true;
                FilterAssetTypes.ExcludeTransfered = true;
                FilterAssetTypes.ExcludeExpired1 = true;
                FilterAssetTypes.ExcludeExpired2 = true;

                // Inner joins mean a property appears only if it has a matching district, a
                // matching estate and a Decent Homes 2 row. The left outer join keeps properties
                // with no HHSRS row, and their HHSRS columns come back as DBNull. The WHERE clause
                // comes only from BuildDatabaseQuery, and the same filter is reused by the
                // left-out query below.
                DataTable dtResults = SQLServer.GetDataTable(@"
select 
[Surveys - Districts].[DistrictName],
[Surveys - Estates].[EstateName],
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
[Surveys - Properties].[CloneType],
[Surveys - Decent Homes 2].[DwellingType],
[Surveys - Decent Homes 2].[TotalCost],
[Surveys - Decent Homes 2].[Compliant],
[Surveys - Decent Homes 2].[TotalNonCompliantAttributes],
[Surveys - Decent Homes 2].[DH3NonCompliantAttributes],
[Surveys - Decent Homes 2].[DH4NonCompliantAttributes],
[Surveys - Decent Homes 2].[DH2Compliant],
[Surveys - Decent Homes 2].[DH3Compliant],
[Surveys - Decent Homes 2].[DH4Compliant],
[Surveys - Decent Homes 2].[DH2TotalCost],
[Surveys - Decent Homes 2].[DH3TotalCost],
[Surveys - Decent Homes 2].[DH4TotalCost],
[Surveys - Decent Homes 2].[DH2Key1],
[Surveys - Decent Homes 2].[DH2Key2],
[Surveys - Decent Homes 2].[DH2Key3],
[Surveys - Decent Homes 2].[DH2Key4],
[Surveys - Decent Homes 2].[DH2Key5],
[Surveys - Decent Homes 2].[DH2Key6],
[Surveys - Decent Homes 2].[DH2Key7],
[Surveys - Decent Homes 2].[DH2Key8],
[Surveys - Decent Homes 2].[DH2Key9],
[Surveys - Decent Homes 2].[DH2Key10],
[Surveys - Decent Homes 2].[DH2Key11],
[Surveys - Decent Homes 2].[DH2Other1],
[Surveys - Decent Homes 2].[DH2Other2],
[Surveys - Decent Homes 2].[DH2Other3],
[Surveys - Decent Homes 2].[DH2KeyAge1],
[Surveys - Decent Homes 2].[DH2KeyPoor1],
[Surveys - Decent Homes 2].[DH2Key1Cost],
[Surveys - Decent Homes 2].[DH2KeyAge2],
[Surveys - Decent Homes 2].[DH2KeyPoor2],
[Surveys - Decent Homes 2].[DH2Key2Cost],
[Surveys - Decent Homes 2].[DH2KeyAge3],
[Surveys - Decent Homes 2].[DH2KeyPoor3],
[Surveys - Decent Homes 2].[DH2Key3Cost],
[Surveys - Decent Homes 2].[DH2KeyAge4],
[Surveys - Decent Homes 2].[DH2KeyPoor4],
[Surveys - Decent Homes 2].[DH2Key4Cost],
[Surveys - Decent Homes 2].[DH2KeyAge5],
[Surveys - Decent Homes 2].[DH2KeyPoor5],
[Surveys - Decent Homes 2].[DH2Key5Cost],
[Surveys - Decent Homes 2].[DH2KeyAge6],
[Surveys - Decent Homes 2].[DH2KeyPoor6],
[Surveys - Decent Homes 2].[DH2Key6Cost],
[Surveys - Decent Homes 2].[DH2KeyAge7],
[Surveys - Decent Homes 2].[DH2KeyPoor7],
[Surveys - Decent Homes 2].[DH2Key7Cost],
[Surveys - Decent Homes 2].[DH2KeyAge8],
[Surveys - Decent Homes 2].[DH2KeyPoor8],
[Surveys - Decent Homes 2].[DH2Key8Cost],
[Surveys - Decent Homes 2].[DH2KeyAge9],
[Surveys - Decent Homes 2].[DH2KeyPoor9],
[Surveys - Decent Homes 2].[DH2Key9Cost],
[Surveys - Decent Homes 2].[DH2KeyAge10],
[Surveys - Decent Homes 2].[DH2KeyPoor10],
[Surveys - Decent Homes 2].[DH2Key10Cost],
[Surveys - Decent Homes 2].[DH2KeyAge11],
[Surveys - Decent Homes 2].[DH2KeyPoor11],
[Surveys - Decent Homes 2].[DH2Key11Cost],
[Surveys - Decent Homes 2].[DH2OtherAge1],
[Surveys - Decent Homes 2].[DH2OtherPoor1],
[Surveys - Decent Homes 2].[DH2Other1Cost],
[Surveys - Decent Homes 2].[DH2OtherAge2],
[Surveys - Decent Homes 2].[DH2OtherPoor2],
[Surveys - Decent Homes 2].[DH2Other2Cost],
[Surveys - Decent Homes 2].[DH2OtherAge3],
[Surveys - Decent Homes 2].[DH2OtherPoor3],
[Surveys - Decent Homes 2].[DH2Other3Cost],
[Surveys - HHSRS].[R1_1Risk],
[Surveys - HHSRS].[R1_2Risk],
[Surveys - HHSRS].[R1_3Risk],
[Surveys - HHSRS].[R1_4Risk],
[Surveys - HHSRS].[R1_5Risk],
[Surveys - HHSRS].[R1_6Risk],
[Surveys - HHSRS].[R1_7Risk],
[Surveys - HHSRS].[R1_8Risk],
[Surveys - HHSRS].[R1_9Risk],
[Surveys - HHSRS].[R1_10Risk],
[Surveys - HHSRS].[R2_1Risk],
[Surveys - HHSRS].[R2_2Risk],
[Surveys - HHSRS].[R2_3Risk],
[Surveys - HHSRS].[R2_4Risk],
[Surveys - HHSRS].[R3_1Risk],
[Surveys - HHSRS].[R3_2Risk],
[Surveys - HHSRS].[R3_3Risk],
[Surveys - HHSRS].[R3_4Risk],
[Surveys - HHSRS].[R4_1Risk],
[Surveys - HHSRS].[R4_2Risk],
[Surveys - HHSRS].[R4_3Risk],
[Surveys - HHSRS].[R4_4Risk],
[Surveys - HHSRS].[R4_5Risk],
[Surveys - HHSRS].[R4_6Risk],
[Surveys - HHSRS].[R4_7Risk],
[Surveys - HHSRS].[R4_8Risk],
[Surveys - HHSRS].[R4_9Risk],
[Surveys - HHSRS].[R4_10Risk],
[Surveys - HHSRS].[R4_11Risk],
[Surveys - HHSRS].[R1_1Cost],
[Surveys - HHSRS].[R1_2Cost],
[Surveys - HHSRS].[R1_3Cost],
[Surveys - HHSRS].[R1_4Cost],
[Surveys - HHSRS].[R1_5Cost],
[Surveys - HHSRS].[R1_6Cost],
[Surveys - HHSRS].[R1_7Cost],
[Surveys - HHSRS].[R1_8Cost],
[Surveys - HHSRS].[R1_9Cost],
[Surveys - HHSRS].[R1_10Cost],
[Surveys - HHSRS].[R2_1Cost],
[Surveys - HHSRS].[R2_2Cost],
[Surveys - HHSRS].[R2_3Cost],
[Surveys - HHSRS].[R2_4Cost],
[Surveys - HHSRS].[R3_1Cost],
[Surveys - HHSRS].[R3_2Cost],
[Surveys - HHSRS].[R3_3Cost],
[Surveys - HHSRS].[R3_4Cost],
[Surveys - HHSRS].[R4_1Cost],
[Surveys - HHSRS].[R4_2Cost],
[Surveys - HHSRS].[R4_3Cost],
[Surveys - HHSRS].[R4_4Cost],
[Surveys - HHSRS].[R4_5Cost],
[Surveys - HHSRS].[R4_6Cost],
[Surveys - HHSRS].[R4_7Cost],
[Surveys - HHSRS].[R4_8Cost],
[Surveys - HHSRS].[R4_9Cost],
[Surveys - HHSRS].[R4_10Cost],
[Surveys - HHSRS].[R4_11Cost],
[Surveys - HHSRS].[R1Cost],
[Surveys - HHSRS].[R2Cost],
[Surveys - HHSRS].[R3Cost],
[Surveys - HHSRS].[R4Cost]

from [Surveys - Properties] 
inner join [Surveys - Districts] on [Surveys - Districts].[DistrictCode] = [Surveys - Properties].[DistrictCode]
inner join [Surveys - Estates] on [Surveys - Estates].[EstateCode] = [Surveys - Properties].[EstateCode]
inner join [Surveys - Decent Homes 2] on [Surveys - Decent Homes 2].[PropertyCode] = [Surveys - Properties].[PropertyCode] 
left outer join [Surveys - HHSRS] on [Surveys - HHSRS].[PropertyCode] = [Surveys - Properties].[PropertyCode]

where " + FilterAssetTypes.BuildDatabaseQuery());

                // Columns added by name only are string columns, so numeric costs, counts and
                // years are stored as text and DBNull source values stay DBNull. The column names
                // here must match the names used in the row loop, or the assignments there throw.
                DataTable dtReport = new DataTable();
                // Define columns
                dtReport.Columns.Add("DistrictName");
                dtReport.Columns.Add("EstateName");
                dtReport.Columns.Add("UPRN");
                dtReport.Columns.Add("Address1");
                dtReport.Columns.Add("Address2");
                dtReport.Columns.Add("Town");
                dtReport.Columns.Add("County");
                dtReport.Columns.Add("Postcode");
                dtReport.Columns.Add("CloneType");
                dtReport.Columns.Add("DwellingType");
                // These two columns, and the HHSRS and DH2 key/other count columns below, are
                // filled from derived values later in the loop, not copied from the query.
                dtReport.Columns.Add("Potentially Non-Decent");
                dtReport.Columns.Add("Year of Failure");
                dtReport.Columns.Add("TotalNonCompliantAttributes");
                dtReport.Columns.Add("HHSRSTotalSevereRisks");
                dtReport.Columns.Add("DH2KeyNonCompliantAttributes");
                dtReport.Columns.Add("DH2OtherNonCompliantAttributes");
                dtReport.Columns.Add("DH3NonCompliantAttributes");
                dtReport.Columns.Add("DH4NonCompliantAttributes");
                dtReport.Columns.Add("Compliant");
                dtReport.Columns.Add("HHSRSCompliant");
                dtReport.Columns.Add("DH2Compliant");
                dtReport.Columns.Add("DH3Compliant");
                dtReport.Columns.Add("DH4Compliant");
                dtReport.Columns.Add("TotalCost");
                dtReport.Columns.Add("HHSRSTotalCost");
                dtReport.Columns.Add("DH2TotalCost");
                dtReport.Columns.Add("DH3TotalCost");
                dtReport.Columns.Add("DH4TotalCost");
                // One failure-year column per component, from wall structure through central
                // heating. A column stays empty for a row when that component's flag is not true.
                dtReport.Columns.Add("Wall Structure Fail Year");
                dtReport.Columns.Add("Wall Finish Fail Year");
                dtReport.Columns.Add("Roof Structure Fail Year");
                dtReport.Columns.Add("Roof Covering Fail Year");
                dtReport.Columns.Add("Chimneys Fail Year");
                dtReport.Columns.Add("Windows Fail Year");
                dtReport.Columns.Add("External Doors Fail Year");
                dtReport.Columns.Add("Boiler/Fire Fail Year");
                dtReport.Columns.Add("Storage Heaters Fail Year");
                dtReport.Columns.Add("Electrics Fail Year");
                dtReport.Columns.Add("Gas System Fail Year");
                dtReport.Columns.Add("Kitchen Fail Year");
                dtReport.Columns.Add("Bathroom Fail Year");
                dtReport.Columns.Add("Central Heating Fail Year");
                // For each component, the age, condition and cost columns are grouped together in
                // the same order as the query's select list.
                dtReport.Columns.Add("DH2KeyAge1");
                dtReport.Columns.Add("DH2KeyPoor1");
                dtReport.Columns.Add("DH2Key1Cost");
                dtReport.Columns.Add("DH2KeyAge2");
                dtReport.Columns.Add("DH2KeyPoor2");
                dtReport.Columns.Add("DH2Key2Cost");
                dtReport.Columns.Add("DH2KeyAge3");
                dtReport.Columns.Add("DH2KeyPoor3");
                dtReport.Columns.Add("DH2Key3Cost");
                dtReport.Columns.Add("DH2KeyAge4");
                dtReport.Columns.Add("DH2KeyPoor4");
                dtReport.Columns.Add("DH2Key4Cost");
                dtReport.Columns.Add("DH2KeyAge5");
                dtReport.Columns.Add("DH2KeyPoor5");
                dtReport.Columns.Add("DH2Key5Cost");
                dtReport.Columns.Add("DH2KeyAge6");
                dtReport.Columns.Add("DH2KeyPoor6");
                dtReport.Columns.Add("DH2Key6Cost");
                dtReport.Columns.Add("DH2KeyAge7");
                dtReport.Columns.Add("DH2KeyPoor7");
                dtReport.Columns.Add("DH2Key7Cost");
                dtReport.Columns.Add("DH2KeyAge8");
                dtReport.Columns.Add("DH2KeyPoor8");
                dtReport.Columns.Add("DH2Key8Cost");
                dtReport.Columns.Add("DH2KeyAge9");
                dtReport.Columns.Add("DH2KeyPoor9");
                dtReport.Columns.Add("DH2Key9Cost");
                dtReport.Columns.Add("DH2KeyAge10");
                dtReport.Columns.Add("DH2KeyPoor10");
                dtReport.Columns.Add("DH2Key10Cost");
                dtReport.Columns.Add("DH2KeyAge11");
                dtReport.Columns.Add("DH2KeyPoor11");
                dtReport.Columns.Add("DH2Key11Cost");
                dtReport.Columns.Add("DH2OtherAge1");
                dtReport.Columns.Add("DH2OtherPoor1");
                dtReport.Columns.Add("DH2Other1Cost");
                dtReport.Columns.Add("DH2OtherAge2");
                dtReport.Columns.Add("DH2OtherPoor2");
                dtReport.Columns.Add("DH2Other2Cost");
                dtReport.Columns.Add("DH2OtherAge3");
                dtReport.Columns.Add("DH2OtherPoor3");
                dtReport.Columns.Add("DH2Other3Cost");

                // The index i addresses both tables. The first statement in the body appends a
                // row, so dtReport.Rows[i] is always the row just added for dtResults.Rows[i].
                for (int i = 0; i < dtResults.Rows.Count; i++)
                {
                    // The new row is appended before any field is set, so every later assignment
                    // writes straight into the table.
                    dtReport.Rows.Add(dtReport.NewRow());
                    dtReport.Rows[i]["DistrictName"] = dtResults.Rows[i]["DistrictName"];
                    dtReport.Rows[i]["EstateName"] = dtResults.Rows[i]["EstateName"];
                    dtReport.Rows[i]["UPRN"] = dtResults.Rows[i]["UPRN"];
                    dtReport.Rows[i]["Address1"] = dtResults.Rows[i]["Address1"];
                    dtReport.Rows[i]["Address2"] = dtResults.Rows[i]["Address2"];
                    dtReport.Rows[i]["Town"] = dtResults.Rows[i]["Town"];
                    dtReport.Rows[i]["County"] = dtResults.Rows[i]["County"];
                    dtReport.Rows[i]["Postcode"] = dtResults.Rows[i]["Postcode"];
                    dtReport.Rows[i]["CloneType"] = dtResults.Rows[i]["CloneType"];
                    dtReport.Rows[i]["DwellingType"] = dtResults.Rows[i]["DwellingType"];
                    // Costs and non-compliant counts are copied as the query returns them,
                    // converted to text by the string columns.
                    dtReport.Rows[i]["TotalCost"] = dtResults.Rows[i]["TotalCost"];
                    // The stored flag goes through ConvertAdapter.ToBoolean and then
                    // BooleanToYesNo, so the report shows Yes/No text instead of the raw database
                    // value.
                    dtReport.Rows[i]["Compliant"] = ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(dtResults.Rows[i]["Compliant"]));
                    dtReport.Rows[i]["TotalNonCompliantAttributes"] = dtResults.Rows[i]["TotalNonCompliantAttributes"];
                    dtReport.Rows[i]["DH3NonCompliantAttributes"] = dtResults.Rows[i]["DH3NonCompliantAttributes"];
                    dtReport.Rows[i]["DH4NonCompliantAttributes"] = dtResults.Rows[i]["DH4NonCompliantAttributes"];
                    dtReport.Rows[i]["DH2Compliant"] = ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(dtResults.Rows[i]["DH2Compliant"]));
                    dtReport.Rows[i]["DH3Compliant"] = ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(dtResults.Rows[i]["DH3Compliant"]));
                    dtReport.Rows[i]["DH4Compliant"] = ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(dtResults.Rows[i]["DH4Compliant"]));
                    dtReport.Rows[i]["DH2TotalCost"] = dtResults.Rows[i]["DH2TotalCost"];
                    dtReport.Rows[i]["DH3TotalCost"] = dtResults.Rows[i]["DH3TotalCost"];
                    dtReport.Rows[i]["DH4TotalCost"] = dtResults.Rows[i]["DH4TotalCost"];
                    // For each component, age and cost are copied unchanged, and only the
                    // poor-condition flag is turned into Poor or Good text by ParseCondition.
                    dtReport.Rows[i]["DH2KeyAge1"] = dtResults.Rows[i]["DH2KeyAge1"];
                    dtReport.Rows[i]["DH2KeyPoor1"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor1"]);
                    dtReport.Rows[i]["DH2Key1Cost"] = dtResults.Rows[i]["DH2Key1Cost"];
                    dtReport.Rows[i]["DH2KeyAge2"] = dtResults.Rows[i]["DH2KeyAge2"];
                    dtReport.Rows[i]["DH2KeyPoor2"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor2"]);
                    dtReport.Rows[i]["DH2Key2Cost"] = dtResults.Rows[i]["DH2Key2Cost"];
                    dtReport.Rows[i]["DH2KeyAge3"] = dtResults.Rows[i]["DH2KeyAge3"];
                    dtReport.Rows[i]["DH2KeyPoor3"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor3"]);
                    dtReport.Rows[i]["DH2Key3Cost"] = dtResults.Rows[i]["DH2Key3Cost"];
                    dtReport.Rows[i]["DH2KeyAge4"] = dtResults.Rows[i]["DH2KeyAge4"];
                    dtReport.Rows[i]["DH2KeyPoor4"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor4"]);
                    dtReport.Rows[i]["DH2Key4Cost"] = dtResults.Rows[i]["DH2Key4Cost"];
                    dtReport.Rows[i]["DH2KeyAge5"] = dtResults.Rows[i]["DH2KeyAge5"];
                    dtReport.Rows[i]["DH2KeyPoor5"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor5"]);
                    dtReport.Rows[i]["DH2Key5Cost"] = dtResults.Rows[i]["DH2Key5Cost"];
                    dtReport.Rows[i]["DH2KeyAge6"] = dtResults.Rows[i]["DH2KeyAge6"];
                    dtReport.Rows[i]["DH2KeyPoor6"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor6"]);
                    dtReport.Rows[i]["DH2Key6Cost"] = dtResults.Rows[i]["DH2Key6Cost"];
                    dtReport.Rows[i]["DH2KeyAge7"] = dtResults.Rows[i]["DH2KeyAge7"];
                    dtReport.Rows[i]["DH2KeyPoor7"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor7"]);
                    dtReport.Rows[i]["DH2Key7Cost"] = dtResults.Rows[i]["DH2Key7Cost"];
                    dtReport.Rows[i]["DH2KeyAge8"] = dtResults.Rows[i]["DH2KeyAge8"];
                    dtReport.Rows[i]["DH2KeyPoor8"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor8"]);
                    dtReport.Rows[i]["DH2Key8Cost"] = dtResults.Rows[i]["DH2Key8Cost"];
                    dtReport.Rows[i]["DH2KeyAge9"] = dtResults.Rows[i]["DH2KeyAge9"];
                    dtReport.Rows[i]["DH2KeyPoor9"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor9"]);
                    dtReport.Rows[i]["DH2Key9Cost"] = dtResults.Rows[i]["DH2Key9Cost"];
                    dtReport.Rows[i]["DH2KeyAge10"] = dtResults.Rows[i]["DH2KeyAge10"];
                    dtReport.Rows[i]["DH2KeyPoor10"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor10"]);
                    dtReport.Rows[i]["DH2Key10Cost"] = dtResults.Rows[i]["DH2Key10Cost"];
                    dtReport.Rows[i]["DH2KeyAge11"] = dtResults.Rows[i]["DH2KeyAge11"];
                    dtReport.Rows[i]["DH2KeyPoor11"] = ParseCondition(dtResults.Rows[i]["DH2KeyPoor11"]);
                    dtReport.Rows[i]["DH2Key11Cost"] = dtResults.Rows[i]["DH2Key11Cost"];
                    // The three Other items follow the same age, condition and cost pattern as the
                    // key components.
                    dtReport.Rows[i]["DH2OtherAge1"] = dtResults.Rows[i]["DH2OtherAge1"];
                    dtReport.Rows[i]["DH2OtherPoor1"] = ParseCondition(dtResults.Rows[i]["DH2OtherPoor1"]);
                    dtReport.Rows[i]["DH2Other1Cost"] = dtResults.Rows[i]["DH2Other1Cost"];
                    dtReport.Rows[i]["DH2OtherAge2"] = dtResults.Rows[i]["DH2OtherAge2"];
                    dtReport.Rows[i]["DH2OtherPoor2"] = ParseCondition(dtResults.Rows[i]["DH2OtherPoor2"]);
                    dtReport.Rows[i]["DH2Other2Cost"] = dtResults.Rows[i]["DH2Other2Cost"];
                    dtReport.Rows[i]["DH2OtherAge3"] = dtResults.Rows[i]["DH2OtherAge3"];
                    dtReport.Rows[i]["DH2OtherPoor3"] = ParseCondition(dtResults.Rows[i]["DH2OtherPoor3"]);
                    dtReport.Rows[i]["DH2Other3Cost"] = dtResults.Rows[i]["DH2Other3Cost"];

                    // Perform all future post compliance logic
                    DecentHomes DecentHomes = setFutureComplianceFieldsToDecentHomes(dtResults.Rows[i]);

                    // futureYear starts at -1 and is passed by reference, so
                    // GetFutureNonCompliantDH2Year can set it. The DecentHomes object built from
                    // the raw result row just above is that method's only input.
                    int futureYear = -1;
                    // Yes only when the method returns false and the year is at most five years
                    // after the current year. For example, a year three years ahead gives a
                    // difference of 3, so the row is Yes with that year. A year already past gives
                    // a negative difference, which also counts. A year six ahead, or a true
                    // return, gives No and N/A.
                    if (!GetFutureNonCompliantDH2Year(DecentHomes, ref futureYear) && futureYear - System.DateTime.Now.Year <= 5)
                    {
                        dtReport.Rows[i]["Potentially Non-Decent"] = "Yes";
                        dtReport.Rows[i]["Year of Failure"] = futureYear;
                    }
                    else
                    {
                        dtReport.Rows[i]["Potentially Non-Decent"] = "No";
                        dtReport.Rows[i]["Year of Failure"] = "N/A";
                    }

                    // These counts come from the raw result table at the same index i, so they see
                    // the database values, not the Yes/No or Poor/Good text written above.
                    dtReport.Rows[i]["HHSRSTotalSevereRisks"] = GetHHSRSSevereRisksCount(dtResults, i);
                    dtReport.Rows[i]["DH2KeyNonCompliantAttributes"] = GetDH2FailingKeyComponentsCount(dtResults, i);
                    dtReport.Rows[i]["DH2OtherNonCompliantAttributes"] = GetDH2FailingOtherComponentsCount(dtResults, i);

                    // HHSRS compliance and cost are computed for every row. A property with no
                    // HHSRS row still reaches these helpers, with DBNull in all its HHSRS columns
                    // because of the left join.
                    dtReport.Rows[i]["HHSRSCompliant"] = ConvertAdapter.BooleanToYesNo(GetHHSRSSevereRisksCompliant(dtResults, i));
                    dtReport.Rows[i]["HHSRSTotalCost"] = GetHHSRSSevereRisksCost(dtResults, i);

                    // A failure year is worked out only for components whose flag is true. Wall
                    // structure (Key1) and roof structure (Key3) pass true for isRoofOrWall and so
                    // use the wall-and-roof rule; every other component, including wall finish and
                    // roof covering, uses the general rule.
                    if (DecentHomes.DH2Key1 == true)
                        dtReport.Rows[i]["Wall Structure Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge1, DecentHomes.DH2KeyPoor1, DecentHomes.DwellingType, "DH2Key1", true);
                    // Wall finish uses the general rule even though it is a wall item; only the
                    // two structure components pass true.
                    if (DecentHomes.DH2Key2 == true)
                        dtReport.Rows[i]["Wall Finish Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge2, DecentHomes.DH2KeyPoor2, DecentHomes.DwellingType, "DH2Key2", false );
                    if (DecentHomes.DH2Key3 == true)
                        dtReport.Rows[i]["Roof Structure Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge3, DecentHomes.DH2KeyPoor3, DecentHomes.DwellingType, "DH2Key3", true);
                    if (DecentHomes.DH2Key4 == true)
                        dtReport.Rows[i]["Roof Covering Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge4, DecentHomes.DH2KeyPoor4, DecentHomes.DwellingType, "DH2Key4", false);
                    if (DecentHomes.DH2Key5 == true)
                        dtReport.Rows[i]["Chimneys Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge5, DecentHomes.DH2KeyPoor5, DecentHomes.DwellingType, "DH2Key5", false);
                    if (DecentHomes.DH2Key6 == true)
                        dtReport.Rows[i]["Windows Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge6, DecentHomes.DH2KeyPoor6, DecentHomes.DwellingType, "DH2Key6", false);
                    if (DecentHomes.DH2Key7 == true)
                        dtReport.Rows[i]["External Doors Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge7, DecentHomes.DH2KeyPoor7, DecentHomes.DwellingType, "DH2Key7", false);
                    if (DecentHomes.DH2Key8 == true)
                        dtReport.Rows[i]["Boiler/Fire Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge8, DecentHomes.DH2KeyPoor8, DecentHomes.DwellingType, "DH2Key8", false);
                    if (DecentHomes.DH2Key9 == true)
                        dtReport.Rows[i]["Storage Heaters Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge9, DecentHomes.DH2KeyPoor9, DecentHomes.DwellingType, "DH2Key9", false);
                    if (DecentHomes.DH2Key10 == true)
                        dtReport.Rows[i]["Electrics Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge10, DecentHomes.DH2KeyPoor10, DecentHomes.DwellingType, "DH2Key10", false);
                    if (DecentHomes.DH2Key11 == true)
                        dtReport.Rows[i]["Gas System Fail Year"] = GetDH2FailYear(DecentHomes.DH2KeyAge11, DecentHomes.DH2KeyPoor11, DecentHomes.DwellingType, "DH2Key11", false);
                    // The Other items pass their own age and condition fields and their field
                    // names, so GetDH2FailYear gets the right component for each.
                    if (DecentHomes.DH2Other1 == true)
                        dtReport.Rows[i]["Kitchen Fail Year"] = GetDH2FailYear(DecentHomes.DH2OtherAge1, DecentHomes.DH2OtherPoor1, DecentHomes.DwellingType, "DH2Other1", false);
                    if (DecentHomes.DH2Other2 == true)
                        dtReport.Rows[i]["Bathroom Fail Year"] = GetDH2FailYear(DecentHomes.DH2OtherAge2, DecentHomes.DH2OtherPoor2, DecentHomes.DwellingType, "DH2Other2", false);
                    if (DecentHomes.DH2Other3 == true)
                        dtReport.Rows[i]["Central Heating Fail Year"] = GetDH2FailYear(DecentHomes.DH2OtherAge3, DecentHomes.DH2OtherPoor3, DecentHomes.DwellingType, "DH2Other3", false);

                }

                // Assessed dwellings the district and estate joins leave out (no such location) are named, not dropped without a word.
                DataTable leftOut = SQLServer.GetDataTable("select [Surveys - Properties].[UPRN] from [Surveys - Properties] inner join [Surveys - Decent Homes 2] on [Surveys - Decent Homes 2].[PropertyCode] = [Surveys - Properties].[PropertyCode] " +
                    "where (not exists (select * from [Surveys - Districts] where [Surveys - Districts].[DistrictCode] = [Surveys - Properties].[DistrictCode]) " +
                    "or not exists (select * from [Surveys - Estates] where [Surveys - Estates].[EstateCode] = [Surveys - Properties].[EstateCode])) and " + FilterAssetTypes.BuildDatabaseQuery());
                // The warning appears only if the second query finds at least one matching
                // dwelling. This query needs a Decent Homes 2 row and the same asset filter, so it
                // finds exactly the dwellings that pass the filter but are dropped by the district
                // or estate inner join.
                if (leftOut.Rows.Count > 0)
                {
                    System.Text.StringBuilder uprns = new System.Text.StringBuilder();
                    // Each UPRN goes on its own line, so the message lists one dwelling per line
                    // under the explanation.
                    foreach (DataRow row in leftOut.Rows) uprns.AppendLine(ConvertAdapter.ToString(row[0]));
                    // MessageBox.Show is modal, so the export below starts only after the user
                    // dismisses this warning.
                    MessageBox.Show("These dwellings are left out of the breakdown: it lists each under its district and estate, which they lack. Give each its locations in the Address panel:" +
                        Environment.NewLine + Environment.NewLine + uprns, "Compliance Breakdown", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

                // Export runs after every row is built and any warning is shown; left-out
                // dwellings are not in the exported table.
                ExportTabularReport(dtReport);                
            }
            catch (Exception ex)
            {
                // Catches failures from either query, any row conversion or column lookup, and the
                // export, and reports them in one message.
                Utilities.HandleException("Unable to produce report at this time", ex);
            }
            finally
            {
                // Runs on both success and failure, so the cursor is always reset and the
                // connection created at the start of the handler is always disposed.
                Cursor = Cursors.Default;
                SQLServer.Dispose();
            }
        }

        /// <summary>
        /// Returns a component's failure year as text, or an empty string when there is none. It
        /// sends walls and roof structure to GetFutureNonCompliantWallsOrRoofYear and everything
        /// else to GetFutureNonCompliantCriteriaYear, passing age, condition, dwelling type and
        /// field name through unchanged.
        /// </summary>
        private String GetDH2FailYear(String Age, bool Poor, string DwellingType, String Fieldname, bool isRoofOrWall)
        {
            // Starts at -1 and is passed by reference, so the chosen helper can write the year it
            // finds.
            int OutputFailureYear = -1;
            bool Fail;

            // The caller decides this flag; in the report handler only DH2Key1 and DH2Key3 pass
            // true.
            if (isRoofOrWall)
            {
                Fail = GetFutureNonCompliantWallsOrRoofYear(Age, Poor, DwellingType, Fieldname, ref OutputFailureYear);
            }
            else
                Fail = GetFutureNonCompliantCriteriaYear(Age, Poor, DwellingType, Fieldname, ref OutputFailureYear);

            // A false result from the helper means a failure year was found, so the year is
            // returned. A true result gives an empty string, which leaves the report cell blank.
            return (!Fail ? OutputFailureYear.ToString() : String.Empty);            
        }

        /// <summary>
        /// Turns a stored poor-condition flag into report text: Poor when ConvertAdapter.ToBoolean
        /// gives true, otherwise Good. Any value it does not read as true, including false, is
        /// shown as Good.
        /// </summary>
        private string ParseCondition(object dh2poorCondition)
        {
            return (ConvertAdapter.ToBoolean(dh2poorCondition) ? "Poor" : "Good");
        }
    }
}
