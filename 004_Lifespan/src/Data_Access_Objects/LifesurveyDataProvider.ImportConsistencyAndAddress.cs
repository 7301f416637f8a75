/*
 * Moves survey data from the local SQL Server Compact files under LocalPath into the main server
 * database. CheckLookupsMatchLifespan reads maintenance, property attribute and specialist rows
 * from surveys.sdf and checks each code or name they use against the server lookup tables. It then
 * lets the user either stop or ignore the listed problems. SurveyWasUpdated and
 * SurveyComponentWasUpdated decide, per property, whether any enabled component table holds an
 * Updated row. ImportAddress uses that with ImportAllSurveys to choose which addresses to create
 * or update, logging history for each. ImportLocationCategory adds missing location names, and the
 * Make...Consistent methods delete a property's server records that the import no longer holds.
 */
using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Lifespan.AsbestosModule;
using Lifespan.Common;
using static Lifespan.Core.Utilities;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {
        /// <summary>
        /// Returns true when no problem is found, or when the user closes the problem dialog with
        /// Ignore. Any other dialog result returns false, and any exception is rethrown wrapped in
        /// one with a fixed message. Rows are checked only when ImportAllSurveys is set or their
        /// address is flagged Updated. Problems from all three sections (maintenance, property
        /// attributes, specialist surveys) go into one list, and the dialog is shown at most once,
        /// after every section has run.
        /// </summary>
        private bool CheckLookupsMatchLifespan(SQLServer server)
        {
            // Opened here and disposed in the finally block, so every exit, including the returns
            // inside the try, releases the connection.
            SQLCeServer localServer = new
                SQLCeServer("Data Source=" + Path.Combine(
                this.LocalPath, "surveys.sdf"));
            // UPRN and Location are reassigned for each row and copied into every ImportProblem,
            // so a problem always names the row that was being checked when it was added.
            string UPRN = string.Empty;
            string Location = string.Empty;
            bool Updated;
            // Collects ImportProblem entries from every section; only whether it is empty decides
            // if the dialog appears.
            ArrayList ProblemsList = new ArrayList();

            this.UpdateOverallProgress("Verifying Import Database", true);

            try
            {
                //Maintenance 
                DataTable localData = localServer.GetDataTable("select *, [lsSurveysAddresses].[UPRN], " +
                    "[lsSurveysAddresses].[Updated] as AddressUpdated, " +
                    "[lsListRatesMaterials].[Type], [lsListRatesMaterials].[Group], " +
                    "[lsListRatesMaterials].[Item], [lsListRatesMaterials].[Material] " +
                    "from [lsSurveysMaintenance] " +
                    "inner join [lsSurveysAddresses] " +
                    "on [lsSurveysAddresses].[PropertyCode] = [lsSurveysMaintenance].[PropertyCode]" +
                    "inner join [lsListRatesMaterials] " +
                    "on [lsListRatesMaterials].[RatesHeaderCode] = [lsSurveysMaintenance].[RatesHeaderCode]");

                // Each server lookup is read once, with just its code column, and then searched in
                // memory with DataTable.Select for every local row, so the server is not queried
                // per row.
                DataTable dt_1 = server.GetDataTable("select [RatesTypeCode] from [Lookup - Rates Types]");
                DataTable dt_2 = server.GetDataTable("select [MaintenanceGroupCode] from " +
                    "[Lookup - Maintenance Groups]");
                DataTable dt_3 = server.GetDataTable("select [RatesGroupCode] from [Lookup - Rates Groups]");
                DataTable dt_4 = server.GetDataTable("select [RatesItemCode] from [Lookup - Rates Items]");
                DataTable dt_5 = server.GetDataTable("select [RatesHeaderCode] from [Lookup - Rates Header]");
                DataTable dt_7 = server.GetDataTable("select [RatesDataCode] from [Lookup - Rates Data]");
                DataTable dt_8 = server.GetDataTable("select [ConditionCode] from [Lookup - Condition Codes]");
                DataTable dt_9 = server.GetDataTable("select [PriorityCode] from [Lookup - Priority Codes]");

                // Each section resets the progress range to its own row count before looping.
                this.ResetProgress(localData.Rows.Count, 1);
                for (int row = 0; row < localData.Rows.Count; row++)
                {
                    // The counter is one-based for display: with 25 rows the first message reads
                    // "Verifying Maintenance 1 / 25" and the last "25 / 25".
                    this.UpdateProgress("Verifying Maintenance " + (row + 1) + " / " +
                        localData.Rows.Count, true);

                    DataRow dr = localData.Rows[row];
                    UPRN = dr["UPRN"].ToString();
                    // AddressUpdated is the alias given in the join to the address table's Updated
                    // column, so the address flag can be read by a name of its own within the wide
                    // select * result.
                    Updated = ConvertAdapter.ToBoolean(dr["AddressUpdated"].ToString());
                    // Builds a readable label per row, e.g. item "Roof" and material "Slate" give
                    // "Maintenance: Roof, Slate".
                    Location = "Maintenance: " + dr["Item"].ToString() + ", " + dr["Material"].ToString();

                    // When ImportAllSurveys is off and the address is not Updated, none of the
                    // row's codes are looked at and it can add no problem.
                    if (this.ImportAllSurveys || Updated)
                    {
                        //Type
                        if (dt_1.Select("RatesTypeCode = " + dr["RatesTypeCode"].ToString()).Length == 0)
                        {
                            // Numeric codes go into the filter without quotes, e.g. "RatesTypeCode
                            // = 14". An empty result means the server lacks that code, so a
                            // problem is added that carries the local description text and the raw
                            // code.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Type '" + dr["Type"].ToString() + "'",
                                dr["RatesTypeCode"].ToString()));
                        }
                        //Location
                        if (dt_2.Select("MaintenanceGroupCode = " +
                            dr["MaintenanceGroupCode"].ToString()).Length == 0)
                        {
                            // The maintenance group is reported as a Location, showing the code
                            // twice because the joined row holds no name for it.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Location (Maintenance Group Code) '" +
                                dr["MaintenanceGroupCode"].ToString() + "'",
                                dr["MaintenanceGroupCode"].ToString()));
                        }

                        //Collection
                        if (dt_3.Select("RatesGroupCode = " + dr["RatesGroupCode"].ToString()).Length == 0)
                        {
                            // Rates groups are presented to the user as Collections, with the
                            // local Group name shown beside the code.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Collection (Rates Group) '" +
                                dr["Group"].ToString() + "'",
                                dr["RatesGroupCode"].ToString()));
                        }

                        //Component
                        if (dt_4.Select("RatesItemCode = " + dr["RatesItemCode"].ToString()).Length == 0)
                        {
                            // Rates items are presented as Components, using the local Item name
                            // in the message.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Component (Rates Item) '" +
                                dr["Item"].ToString() + "'",
                                dr["RatesItemCode"].ToString()));
                        }

                        //Material
                        if (dt_5.Select("RatesHeaderCode = " + dr["RatesHeaderCode"].ToString()).Length == 0)
                        {
                            // The material check and the replacement material check below both
                            // search the same Rates Header lookup.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Material (Rates Header) '" +
                                dr["Material"].ToString() + "'",
                                dr["RatesHeaderCode"].ToString()));
                        }

                        //Action type = Replace
                        if (dr["ActionType"].ToString().Contains("Replace"))
                        {
                            //MaterialReplacement
                            if (dt_5.Select("RatesHeaderCode = " + dr["ReplaceRatesHeaderCode"].ToString()).Length == 0)
                            {
                                // The Replace and Repair blocks are separate ifs tested with
                                // Contains. An ActionType containing both words runs both sets of
                                // checks, and one containing neither runs none.
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Replacement Material (Rates Header) '" +
                                    dr["Material"].ToString() + "'",
                                    dr["RatesHeaderCode"].ToString()));
                            }

                            //Replacement Rate
                            if (dt_7.Select("RatesDataCode = " + dr["ReplaceRatesDataCode"].ToString()).Length == 0)
                            {
                                // The replacement rate, condition and priority codes are each
                                // checked against their own lookup. These messages carry no
                                // description text, only the raw code.
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Replacement Rate (Rates Data)",
                                    dr["ReplaceRatesDataCode"].ToString()));
                            }

                            //Replacement Condition
                            if (dt_8.Select("ConditionCode = " + dr["ReplaceConditionCode"].ToString()).Length == 0)
                            {
                                // Condition codes come from the Condition Codes lookup, which the
                                // repair checks below also use.
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Condition Code",
                                    dr["ReplaceConditionCode"].ToString()));
                            }

                            //Replacement Priority
                            if (dt_9.Select("PriorityCode = " + dr["ReplacePriorityCode"].ToString()).Length == 0)
                            {
                                // Priority codes are looked up the same way; a missing one adds a
                                // problem with the raw replacement priority code.
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Priority Code",
                                    dr["ReplacePriorityCode"].ToString()));
                            }
                        }

                        //Action type = Repair
                        if (dr["ActionType"].ToString().Contains("Repair"))
                        {
                            //Repair Rate
                            if (dt_7.Select("RatesDataCode = " + dr["RepairRatesDataCode"].ToString()).Length == 0)
                            {
                                // The repair checks mirror the replacement ones using the
                                // Repair... columns and share the same Rates Data, condition and
                                // priority lookups.
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Repair Rate (Rates Data)",
                                    dr["RepairRatesDataCode"].ToString()));
                            }

                            //Repair Condition
                            if (dt_8.Select("ConditionCode = " + dr["RepairConditionCode"].ToString()).Length == 0)
                            {
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Condition Code",
                                    dr["RepairConditionCode"].ToString()));
                            }

                            //Repair Priority
                            if (dt_9.Select("PriorityCode = " + dr["RepairPriorityCode"].ToString()).Length == 0)
                            {
                                ProblemsList.Add(new ImportProblem(UPRN, Location,
                                    "Lifespan Database Missing Priority Code",
                                    dr["RepairPriorityCode"].ToString()));
                            }
                        }
                    }
                }

                //Property Attributes
                localData = localServer.GetDataTable("select *, [lsSurveysAddresses].[UPRN], " +
                    "[lsSurveysAddresses].[Updated] as AddressUpdated " +
                    "from [lsSurveysPropertyAttributes] " +
                    "inner join [lsSurveysAddresses] " +
                    "on [lsSurveysAddresses].[PropertyCode] = [lsSurveysPropertyAttributes].[PropertyCode]");

                // Attributes are matched by name text rather than by code, so this lookup is
                // searched on its Attribute column. A name match is enough; the attribute's value
                // is not compared.
                DataTable dt_6 = server.GetDataTable("select [Attribute], [ValueList], [AttributeCode] " +
                    "from [Lookup - Property - Attributes]");

                DataTable dt_5a = server.GetDataTable("select [Value], [AttributeCode] " +
                    "from [Lookup - Property - Values]");

                // A fixed label is used for this section and the next, because these rows carry no
                // item or material to describe them.
                Location = "Property Attributes";
                this.ResetProgress(localData.Rows.Count, 1);
                for (int row = 0; row < localData.Rows.Count; row++)
                {
                    // Progress restarts from 1 for this section, e.g. "Verifying Property
                    // Attributes 1 / 8".
                    this.UpdateProgress("Verifying Property Attributes " + (row + 1) + " / " +
                        localData.Rows.Count, true);

                    DataRow dr = localData.Rows[row];
                    UPRN = dr["UPRN"].ToString();
                    Updated = ConvertAdapter.ToBoolean(dr["AddressUpdated"].ToString());

                    // Uses the same row filter as the maintenance section: all surveys, or only
                    // those whose address is Updated.
                    if (this.ImportAllSurveys || Updated)
                    {
                        //Attribute            
                        DataRow[] dr2 = dt_6.Select("Attribute = '" +
                            SqlHelpers.SafeSqlLiteral(dr["Attribute"].ToString()) + "'");

                        // Select returns the lookup rows whose Attribute equals the local text; an
                        // empty array means the server has no attribute of that exact name.
                        if (dr2.Length == 0)
                        {
                            // The problem records the attribute name itself as its value, so the
                            // user sees which name is missing.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Attribute",
                                dr["Attribute"].ToString()));
                        }
                    }
                }

                //Specialist Surveys
                localData = localServer.GetDataTable("select *, [lsSurveysAddresses].[UPRN], " +
                    "[lsSurveysAddresses].[Updated] as AddressUpdated " +
                    "from [lsSurveysSpecialist] " +
                    "inner join [lsSurveysAddresses] " +
                    "on [lsSurveysAddresses].[PropertyCode] = [lsSurveysSpecialist].[PropertyCode]");

                // Problem and Specialist are two independent lookups matched by text, so each
                // specialist row can add zero, one or two problems.
                DataTable dt_b = server.GetDataTable("select [Problem] " +
                    "from [Lookup - Specialist Surveys - 1]");

                DataTable dt_c = server.GetDataTable("select [Specialist] " +
                    "from [Lookup - Specialist Surveys - 2]");

                Location = "Specialist Surveys";
                this.ResetProgress(localData.Rows.Count, 1);
                for (int row = 0; row < localData.Rows.Count; row++)
                {
                    this.UpdateProgress("Verifying Specialist Surveys " + (row + 1) + " / " +
                        localData.Rows.Count, true);

                    DataRow dr = localData.Rows[row];
                    UPRN = dr["UPRN"].ToString();
                    Updated = ConvertAdapter.ToBoolean(dr["AddressUpdated"].ToString());

                    // Rows are filtered as in the other sections before either lookup is searched.
                    if (this.ImportAllSurveys || Updated)
                    {
                        //Problem
                        if (dt_b.Select("Problem = '" + SqlHelpers.SafeSqlLiteral(dr["Problem"].ToString()) +
                            "'").Length == 0)
                        {
                            // The local text is passed through SqlHelpers.SafeSqlLiteral before it
                            // is placed between the single quotes of the filter expression.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Problem",
                                dr["Problem"].ToString()));
                        }

                        //Specialist
                        if (dt_c.Select("Specialist = '" + SqlHelpers.SafeSqlLiteral(dr["Specialist"].ToString()) +
                            "'").Length == 0)
                        {
                            // A specialist name absent from the second lookup adds its own
                            // problem, independent of the Problem check above.
                            ProblemsList.Add(new ImportProblem(UPRN, Location,
                                "Lifespan Database Missing Specialist",
                                dr["Specialist"].ToString()));
                        }
                    }
                }

                //********************************************************************************

                //Display issues.
                if (ProblemsList.Count > 0)
                {
                    // Shown only when at least one problem was found, after all three sections
                    // have finished.
                    FormDisplayImportProblems fs = new FormDisplayImportProblems();
                    fs.LoadFormData(ProblemsList);
                    // The dialog is modal, so the method waits here until the user closes it.
                    fs.ShowDialog();
                    // Only Ignore lets the import go ahead; closing the dialog any other way
                    // returns false.
                    return (fs.DialogResult == DialogResult.Ignore);
                }
                else
                {
                    // With an empty problem list the import continues without asking the user
                    // anything.
                    return true;
                }
            }
            catch (Exception ex)
            {
                // The original exception is kept as the inner exception beneath a fixed message.
                throw new Exception("Unable to verify Import Database.", ex);
            }
            finally
            {
                localServer.Dispose();
            }
        }

        /// <summary>
        /// Determines whether a specific survey was updated. This matches the import condition
        /// where a user can import all surveys if they wish.
        /// </summary>
        /// <param name="PropertyCode">The identifier of the survey to check.</param>
        /// <returns></returns>
        private bool SurveyWasUpdated(int PropertyCode)
        {
            // The finally block disposes whichever connection localServer holds when the method
            // exits.
            SQLCeServer localServer = new
                SQLCeServer("Data Source=" + Path.Combine(
                this.LocalPath, "surveys.sdf"));

            // The result is an OR of per-component flags. A component whose Copy... flag is off
            // stays false and cannot make the survey count as updated.
            try
            {
                bool PropertyAttributesUpdated = false;
                bool MaintenanceUpdated = false;
                bool DecentHomesUpdated = false;
                bool WHQSUpdated = false;
                bool SpecialistSurveysUpdated = false;
                bool AsbestosUpdated = false;
                bool HHSRSUpdated = false;
                bool PhotographsUpdated = false;

                // Each check reads the in-memory import table for that component, filtered by this
                // property code.
                if (this.CopyPropertyAttributes)
                {
                    PropertyAttributesUpdated = this.SurveyComponentWasUpdated(
                        this.PropertyAttributesTable, PropertyCode);
                }

                if (this.CopyPlannedMaintenance)
                {
                    MaintenanceUpdated = this.SurveyComponentWasUpdated(
                        this.MaintenanceTable, PropertyCode);
                }

                if (this.CopyDecentHomes)
                {
                    DecentHomesUpdated = this.SurveyComponentWasUpdated(
                        this.DecentHomesTable, PropertyCode);
                }

                if (this.CopyDecentHomes)
                {
                    WHQSUpdated = this.SurveyComponentWasUpdated(
                        this.WHQSTable, PropertyCode);
                }

                if (this.CopySpecialistSurveys)
                {
                    SpecialistSurveysUpdated = this.SurveyComponentWasUpdated(
                        this.SpecialistSurveysTable, PropertyCode);
                }

                if (this.CopyAsbestos)
                {
                    AsbestosUpdated = this.SurveyComponentWasUpdated(
                        this.AsbestosTable, PropertyCode);
                }

                if (this.CopyHhsrs)
                {
                    HHSRSUpdated = this.SurveyComponentWasUpdated(
                        this.HHSRSTable, PropertyCode);
                }

                if (this.CopyPhotographs)
                {
                    PhotographsUpdated = this.SurveyComponentWasUpdated(
                        this.PhotographsTable, PropertyCode);
                }

                // Switches the connection to lsEPC.sdf before the RdSAP check; the surveys.sdf
                // connection is disposed first so that only one remains open.
                localServer.Dispose();
                localServer = new
                    SQLCeServer("Data Source=" + Path.Combine(
                    this.LocalPath, "lsEPC.sdf"));

                bool RdSAP2009Updated = false;
                if (this.CopyRdSAP)
                {
                    RdSAP2009Updated = this.SurveyComponentWasUpdated(
                        this.RdSAP2009Table, PropertyCode);
                }

                // For example, a property with only a photograph marked Updated, and
                // CopyPhotographs on, gives PhotographsUpdated true, so the method returns true.
                if (PropertyAttributesUpdated
                    || MaintenanceUpdated
                    || DecentHomesUpdated
                    || WHQSUpdated
                    || SpecialistSurveysUpdated
                    || AsbestosUpdated
                    || HHSRSUpdated
                    || PhotographsUpdated
                    || RdSAP2009Updated)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                // Wraps any failure with the original kept as the inner exception.
                throw new Exception("Unable to determine whether Survey was updated.", ex);
            }
            finally
            {
                localServer.Dispose();
            }
        }

        /// <summary>
        /// Determines whether a specific survey component was updated.
        /// </summary>
        /// <param name="ImportData">The import data associated to the component.</param>
        /// <param name="PropertyCode">The identifier of the survey to check the component of.</param>
        /// <returns></returns>
        private bool SurveyComponentWasUpdated(DataTable ImportData, int PropertyCode)
        {
            // PropertyCode is numeric, so it goes into the filter unquoted, e.g. "[PropertyCode] =
            // 12".
            DataRow[] data = ImportData.Select("[PropertyCode] = " + PropertyCode);

            bool test = false;
            // The loop does not stop at the first hit. The result is true if at least one row is
            // Updated and false when the property has no rows at all; rows flagged false, true,
            // false return true.
            foreach (DataRow dr in data)
            {
                if (ConvertAdapter.ToBoolean(dr["Updated"]))
                {
                    test = true;
                }
            }

            return test;


        }

        /// <summary>
        /// Removes all not matching Property Attributes from a survey so that the Import truly matches.
        /// </summary>
        /// <param name="ImportData">The data provided to match.</param>
        /// <param name="LifespanPropertyCode">The PropertyCode in Lifespan.</param>
        /// <param name="LifesurveyPropertyCode">The PropertyCode in the device.</param>
        /// <param name="server">The database connection.</param>
        private void MakePropertyAttributesConsistent(DataTable ImportData,
            int LifespanPropertyCode, int LifesurveyPropertyCode, SQLServer server)
        {
            // The server's attribute list for the property drives the loop, and the import table
            // is only searched.
            PropertyAttributeDao poDAO = new PropertyAttributeDao();

            try
            {
                //Remove any Property Attributes not included in the import.
                ArrayList pars = poDAO.SelectMultiplePropertyAttribute(LifespanPropertyCode, server);
                // Two codes are involved: the server list is loaded by LifespanPropertyCode, while
                // import rows are matched by the device's LifesurveyPropertyCode, so both must
                // refer to the same property.
                foreach (PropertyAttribute pa in pars)
                {
                    //If no data cannot be found, delete the local.
                    if (ImportData.Select("[PropertyCode] = " + LifesurveyPropertyCode +
                        " and [Attribute] = '" + SqlHelpers.SafeSqlLiteral(pa.Attribute) + "'").Length == 0)
                    {
                        // Matching is by attribute name only. If the server holds "Roof" and
                        // "Heating" and the import for that device property holds only "Roof",
                        // "Heating" is deleted. Import rows are never added here.
                        poDAO.DeletePropertyAttribute(pa.AttributeCode, server);
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure while deleting is rethrown with this message.
                throw new Exception("Unable to Make Property Attributes Consistent.", ex);
            }
        }

        /// <summary>
        /// Removes all not matching Maintenance Planning Surveys from a survey so that the Import truly matches.
        /// Components whose Rates Item is locked are kept.
        /// </summary>
        /// <param name="ImportData">The data provided to match.</param>
        /// <param name="LifespanPropertyCode">The PropertyCode in Lifespan.</param>
        /// <param name="LifesurveyPropertyCode">The PropertyCode in the device.</param>
        /// <param name="server">The database connection.</param>
        private void MakePlannedMaintenanceConsistent(DataTable ImportData,
            int LifespanPropertyCode, int LifesurveyPropertyCode, SQLServer server)
        {
            // The server's maintenance headers for the property drive the loop.
            MaintenanceDao mhDao = new MaintenanceDao();

            try
            {
                //Remove any Planned Maintenance not included in the import.
                ArrayList mhs = mhDao.SelectMultipleMaintenanceHeader(LifespanPropertyCode, server);
                // Reassigned for each header; a null row is treated as the item not being locked.
                DataRow lockedItem;

                // Each header costs one server query to check whether its Rates Item is flagged
                // IsLocked = 1 in the lookup.
                foreach (MaintenanceHeader mh in mhs)
                {
                    //Locked components are kept.
                    lockedItem = server.GetDataRow("select [RatesItemCode] " +
                        "from [Lookup - Rates Items] " +
                        "where [RatesItemCode] = " + mh.RatesItemCode +
                        " and [IsLocked] = 1");

                    //If no data cannot be found, delete the local.
                    if (ImportData.Select("[PropertyCode] = " + LifesurveyPropertyCode +
                        " and [MaintenanceGroupCode] = " + mh.MaintenanceGroupCode +
                        " and [RatesItemCode] = " + mh.RatesItemCode).Length == 0 && lockedItem == null)
                    {
                        // A header is deleted only when the import has no row with the same group
                        // code and rates item code for the device property and its item is not
                        // locked. A locked item is kept even when the import lacks it.
                        mhDao.DeleteMaintenanceHeader(mh.MaintenanceHeaderCode, server);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Make Planned Maintenance Consistent.", ex);
            }
        }

        /// <summary>
        /// Removes all not matching Specialist Surveys from a survey so that the Import truly matches.
        /// </summary>
        /// <param name="ImportData">The data provided to match.</param>
        /// <param name="LifespanPropertyCode">The PropertyCode in Lifespan.</param>
        /// <param name="LifesurveyPropertyCode">The PropertyCode in the device.</param>
        /// <param name="server">The database connection.</param>
        private void MakeSpecialistSurveysConsistent(DataTable ImportData,
            int LifespanPropertyCode, int LifesurveyPropertyCode, SQLServer server)
        {
            // The server's specialist surveys for the property drive the loop.
            SpecialistSurveyDao sheDao = new SpecialistSurveyDao();

            try
            {
                //Remove any Specialist Survey not included in the import.
                ArrayList shes = sheDao.SelectMultipleSpecialistSurvey(LifespanPropertyCode, server);

                // Each entry is matched on its Specialist and Problem pair: both texts must appear
                // together in one import row.
                foreach (Lifespan.Transfer_Objects.SpecialistSurvey sh in shes)
                {
                    //If no data cannot be found, delete the local.
                    if (ImportData.Select("[PropertyCode] = " + LifesurveyPropertyCode +
                        " and [Specialist] = '" + SqlHelpers.SafeSqlLiteral(sh.Specialist) + "'" +
                        " and [Problem] = '" + SqlHelpers.SafeSqlLiteral(sh.Problem) + "'").Length == 0)
                    {
                        // A survey is deleted when either text differs, e.g. the same Specialist
                        // with a different Problem counts as absent.
                        sheDao.DeleteSpecialistSurvey(sh.SpecialistCode, server);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Make Specialist Surveys Consistent.", ex);
            }
        }

        /// <summary>
        /// Removes all not matching Asbestos Surveys from a survey so that the Import truly matches.
        /// </summary>
        /// <param name="ImportData">The data provided to match.</param>
        /// <param name="LifespanPropertyCode">The PropertyCode in Lifespan.</param>
        /// <param name="LifesurveyPropertyCode">The PropertyCode in the device.</param>
        /// <param name="server">The database connection.</param>
        private void MakeAsbestosSurveysConsistent(DataTable ImportData,
            int LifespanPropertyCode, int LifesurveyPropertyCode, SQLServer server)
        {
            // The asbestos business class is used in place of a DAO for both loading and removal.
            AsbestosBiz sheDao = new AsbestosBiz();

            try
            {
                //Remove any Asbestos Survey not included in the import.
                List<Asbestos> shes = sheDao.LoadAllUnderProperty(LifespanPropertyCode, server);

                // Samples are matched by their SampleID text within the device property's import
                // rows.
                foreach (Asbestos sh in shes)
                {
                    //If no data cannot be found, delete the local.
                    if (ImportData.Select("[PropertyCode] = " + LifesurveyPropertyCode +
                        " and [SampleID] = '" + SqlHelpers.SafeSqlLiteral(sh.SampleID) + "'").Length == 0)
                    {
                        // A server sample with no matching SampleID in the import is removed by
                        // its header code.
                        sheDao.Remove(sh.AsbestosHeaderCode, server);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Make Asbestos Surveys Consistent.", ex);
            }
        }

        /// <summary>
        /// Removes all not matching Photographs from a survey so that the Import truly matches.
        /// </summary>
        /// <param name="ImportData">The data provided to match.</param>
        /// <param name="LifespanPropertyCode">The PropertyCode in Lifespan.</param>
        /// <param name="LifesurveyPropertyCode">The PropertyCode in the device.</param>
        /// <param name="server">The database connection.</param>
        private void MakePhotographsConsistent(DataTable ImportData,
            int LifespanPropertyCode, int LifesurveyPropertyCode, SQLServer server)
        {
            // The server's photographs for the property drive the loop.
            PhotographDao poDAO = new PhotographDao();

            try
            {
                //Remove any Photographs not included in the import.
                ArrayList pars = poDAO.SelectMultiplePhotograph(LifespanPropertyCode, server);
                // Photographs are matched by their Description text alone, so two photographs with
                // the same description both survive if one import row has it.
                foreach (Photograph pa in pars)
                {
                    //If no data cannot be found, delete the local.
                    if (ImportData.Select("[PropertyCode] = " + LifesurveyPropertyCode +
                        " and [Description] = '" + SqlHelpers.SafeSqlLiteral(pa.Description) + "'").Length == 0)
                    {
                        // A photograph whose description is absent from the import for the device
                        // property is deleted by its code.
                        poDAO.DeletePhotograph(pa.PhotographCode, server);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Make Asbestos Surveys Consistent.", ex);
            }
        }

        /// <summary>
        /// Imports the location table for a category.
        /// </summary>
        /// <param name="DatabaseDescription">The category to import the data to.</param>
        /// <param name="server">The connection to the local server database.</param>
        private void ImportLocationCategory(LocationDescription DatabaseDescription, SQLServer server)
        {
            // Only names are copied in: every local name missing on the server becomes a new
            // category, and nothing on the server is deleted.
            SQLCeServer localServer = new
                SQLCeServer("Data Source=" + Path.Combine(
                this.LocalPath, "surveys.sdf"));
            AddressDao addDAO = new AddressDao();
            // Holds the server query text built for each row.
            string location = string.Empty;

            this.UpdateOverallProgress("Importing " + DatabaseDescription.ToString() + "s", true);
            try
            {
                //Make the table name for the local database. Some have an s and some don't.
                string localTableName = DatabaseDescription.ToString();
                string localColumnNameSuffix;
                // Local names differ from the server's. A non-analysis category named N is read
                // from column NName of table lsSurveysNs, while the analysis categories share the
                // column AnalysisName.
                if (!addDAO.IsAnalysisCategory(DatabaseDescription))
                {
                    localTableName += "s";
                    localColumnNameSuffix = DatabaseDescription.ToString();
                }
                else
                {
                    // Analysis1 to Analysis4 map to lsSurveysAnalysisA to lsSurveysAnalysisD; any
                    // other analysis category keeps its plain name, without an added s.
                    if (DatabaseDescription == LocationDescription.Analysis1)
                    {
                        localTableName = "AnalysisA";
                    }
                    else if (DatabaseDescription == LocationDescription.Analysis2)
                    {
                        localTableName = "AnalysisB";
                    }
                    else if (DatabaseDescription == LocationDescription.Analysis3)
                    {
                        localTableName = "AnalysisC";
                    }
                    else if (DatabaseDescription == LocationDescription.Analysis4)
                    {
                        localTableName = "AnalysisD";
                    }
                    localColumnNameSuffix = "Analysis";
                }

                //For all the rows in the local data, create any that are not yet in the Lookup.
                DataTable localData = localServer.GetDataTable("select [" + localColumnNameSuffix +
                    "Name] from [lsSurveys" + localTableName + "]");

                this.ResetProgress(localData.Rows.Count, 1);
                for (int row = 0; row < localData.Rows.Count; row++)
                {
                    this.UpdateProgress("Importing " + (row + 1) + " / " +
                        localData.Rows.Count, true);
                    DataRow dr = localData.Rows[row];
                    // The server side uses the category's own name for the column. For example,
                    // Analysis2 is looked up in column Analysis2Name of the table given by
                    // GetTableName, while the local value came from AnalysisName.
                    location = "select [" + DatabaseDescription.ToString() +
                        "Name] from " + addDAO.GetTableName(DatabaseDescription) +
                        " where [" + DatabaseDescription.ToString() + "Name] = '" +
                        SqlHelpers.SafeSqlLiteral(dr[localColumnNameSuffix + "Name"].ToString()) + "'";

                    // Only names with no exact match on the server are created; existing ones are
                    // left untouched.
                    if (server.GetDataTable(location).Rows.Count == 0)
                    {
                        LocationCategory o_Exp_LookupLookup = new LocationCategory();
                        // Only Name is set on the new category before it is created.
                        o_Exp_LookupLookup.Name = dr[localColumnNameSuffix + "Name"].ToString();

                        addDAO.CreateLocationCategory(DatabaseDescription, o_Exp_LookupLookup, server);
                    }
                }
            }
            catch (Exception Ex)
            {
                // The message names the category that failed.
                throw new Exception("Unable to import " + DatabaseDescription.ToString() + " data.", Ex);
            }
            finally
            {
                localServer.Dispose();
            }
        }

        /// <summary>
        /// Imports the address data
        /// </summary>
        /// <param name="server">The connection to the local server database.</param>
        private void ImportAddress(SQLServer server)
        {
            // Used here only to read surveyors' comments; the address rows themselves come from
            // the in-memory AddressesTable.
            SQLCeServer localServer = new
                SQLCeServer("Data Source=" + Path.Combine(
                this.LocalPath, "surveys.sdf"));
            AddressDao addDAO = new AddressDao();
            string location = string.Empty;

            this.UpdateOverallProgress("Importing Addresses", true);
            try
            {
                DataTable localData = this.AddressesTable;
                this.ResetProgress(localData.Rows.Count, 1);
                // The default DetrArchetypeCode is fetched once, before the loop, and given to
                // every imported address.
                int DetrArchetypeCode = addDAO.GetDefaultDetrArchetypeCode(server);
                for (int row = 0; row < localData.Rows.Count; row++)
                {
                    this.UpdateProgress("Importing " + (row + 1) + " / " +
                        localData.Rows.Count, true);
                    DataRow dr = localData.Rows[row];

                    // An address is imported when all surveys are imported, when any enabled
                    // component of its property is Updated, or when the address row itself is
                    // Updated. Because || short-circuits, SurveyWasUpdated is not called when
                    // ImportAllSurveys is set.
                    if (this.ImportAllSurveys || this.SurveyWasUpdated(
                        ConvertAdapter.ToInt32(dr["PropertyCode"])) || ConvertAdapter.ToBoolean(dr["Updated"]))
                    {
                        Address local = new Address();
                        //Load the local data
                        local.UPRN = ConvertAdapter.ToString(dr["UPRN"]);
                        local.Address1 = ConvertAdapter.ToString(dr["Address1"]);
                        local.Address2 = ConvertAdapter.ToString(dr["Address2"]);
                        local.Town = ConvertAdapter.ToString(dr["Town"]);
                        local.County = ConvertAdapter.ToString(dr["County"]);
                        local.Postcode = ConvertAdapter.ToString(dr["Postcode"]);
                        // These status flags, Updated included, are set to false on every imported
                        // address whatever the device row held.
                        local.AddressList = false;
                        local.Found = false;
                        local.Marked = false;
                        local.Resurvey = false;
                        local.SurveyTemplate = false;
                        local.Updated = false;
                        local.Validated = false;

                        //Convert Strings to Codes
                        local.DistrictCode = ConvertAdapter.ToInt32(server.GetDataRow("select DistrictCode from [Surveys - Districts]" +
                            " where [DistrictName] = '" + SqlHelpers.SafeSqlLiteral(dr["DistrictName"].ToString()) + "'")[0]);
                        local.EstateCode = ConvertAdapter.ToInt32(server.GetDataRow("select EstateCode from [Surveys - Estates]" +
                            " where [EstateName] = '" + SqlHelpers.SafeSqlLiteral(dr["EstateName"].ToString()) + "'")[0]);
                        local.ArchetypeCode = ConvertAdapter.ToInt32(server.GetDataRow("select ArchetypeCode from [Surveys - Archetypes]" +
                            " where [ArchetypeName] = '" + SqlHelpers.SafeSqlLiteral(dr["ArchetypeName"].ToString()) + "'")[0]);
                        local.BlockCode = ConvertAdapter.ToInt32(server.GetDataRow("select BlockCode from [Surveys - Blocks]" +
                            " where [BlockName] = '" + SqlHelpers.SafeSqlLiteral(dr["BlockName"].ToString()) + "'")[0]);
                        local.Analysis1Code = ConvertAdapter.ToInt32(server.GetDataRow("select Analysis1Code from [Surveys - Analysis 1]" +
                            " where [Analysis1Name] = '" + SqlHelpers.SafeSqlLiteral(dr["Analysis1Name"].ToString()) + "'")[0]);
                        local.Analysis2Code = ConvertAdapter.ToInt32(server.GetDataRow("select Analysis2Code from [Surveys - Analysis 2]" +
                            " where [Analysis2Name] = '" + SqlHelpers.SafeSqlLiteral(dr["Analysis2Name"].ToString()) + "'")[0]);
                        local.Analysis3Code = ConvertAdapter.ToInt32(server.GetDataRow("select Analysis3Code from [Surveys - Analysis 3]" +
                            " where [Analysis3Name] = '" + SqlHelpers.SafeSqlLiteral(dr["Analysis3Name"].ToString()) + "'")[0]);
                        local.Analysis4Code = ConvertAdapter.ToInt32(server.GetDataRow("select Analysis4Code from [Surveys - Analysis 4]" +
                            " where [Analysis4Name] = '" + SqlHelpers.SafeSqlLiteral(dr["Analysis4Name"].ToString()) + "'")[0]);

                        // Surveyor and consultant names are copied as text. Just below,
                        // DataValidationOverride is set to the inverse of the device's Validated
                        // flag, so a validated survey imports with the override off.
                        local.SurveyorName = ConvertAdapter.ToString(dr["SurveyorName"]);
                        local.ConsultantName = ConvertAdapter.ToString(dr["ConsultantName"]);

                        //Overview Details
                        local.DataValidationOverride = !ConvertAdapter.ToBoolean(dr["Validated"]);

                        //EPC Details
                        local.DetrArchetypeCode = DetrArchetypeCode;

                        local.CloneType = ConvertAdapter.ToString(dr["CloneType"]);
                        local.SurveyType = ConvertAdapter.ToString(dr["SurveyType"]);
                        
                        // ClonedFromUPRN is cleared when the device row is Updated and carried
                        // over from the device otherwise.
                        if (ConvertAdapter.ToBoolean(dr["Updated"].ToString()))
                        {
                            local.ClonedFromUPRN = string.Empty;
                        }
                        else
                        {
                            local.ClonedFromUPRN = ConvertAdapter.ToString(dr["ClonedFromUPRN"]);
                        }

                        local.NoAccess = ConvertAdapter.ToBoolean(dr["NoAccess"]);
                        local.DemolishedDate = ConvertAdapter.ToNullableDateTime(dr["DemolishedDate"]);
                        local.DemolishedProperty = ConvertAdapter.ToBoolean(dr["DemolishedProperty"]);
                        local.LeaseExpiryDate = ConvertAdapter.ToNullableDateTime(dr["LeaseExpiryDate"]);
                        local.LeaseProperty = ConvertAdapter.ToBoolean(dr["LeaseProperty"]);
                        local.SoldDate = ConvertAdapter.ToNullableDateTime(dr["SoldDate"]);
                        local.SoldProperty = ConvertAdapter.ToBoolean(dr["SoldProperty"]);
                        local.SurveyDate = ConvertAdapter.ToNullableDateTime(dr["SurveyDate"]);
                        local.PropertyNotes = ConvertAdapter.ToString(dr["PropertyNotes"]);
                        local.TransferedProperty = ConvertAdapter.ToBoolean(dr["TransferedProperty"]);
                        local.TransferedDate = ConvertAdapter.ToNullableDateTime(dr["TransferedDate"]);
                        local.ExpiredProperty1 = ConvertAdapter.ToBoolean(dr["ExpiredProperty1"]);
                        local.ExpiredDate1 = ConvertAdapter.ToNullableDateTime(dr["ExpiredDate1"]);
                        local.ExpiredProperty2 = ConvertAdapter.ToBoolean(dr["ExpiredProperty2"]);
                        local.ExpiredDate2 = ConvertAdapter.ToNullableDateTime(dr["ExpiredDate2"]);
                        // Rent is the only numeric value converted here.
                        local.Rent = ConvertAdapter.ToDouble(dr["Rent"]);

                        try
                        {
                            // Reading a column that the table lacks throws; the empty catch lets
                            // the import continue with GovernmentUPRN left unset.
                            local.GovernmentUPRN = ConvertAdapter.ToString(dr["GovernmentUPRN"]);
                        }
                        catch
                        {
                            //Do nothing
                        }

                        //Determine existing address details
                        Address existing = addDAO.SelectAddress(dr["UPRN"].ToString(), server);

                        //Create history
                        History history = new History();

                        //Do not create address if it already exists
                        if (existing == null)
                        {
                            // The server record is looked up by UPRN; a null result takes this
                            // create path. When CopySurveyorsNotes is set, comments come from
                            // lsSurveysComments, with an empty string if the property has no
                            // comment row.
                            if (this.CopySurveyorsNotes)
                            {
                                DataRow CommentDataRow = localServer.GetDataRow("select Comments from [lsSurveysComments] where [PropertyCode] = " +
                                    ConvertAdapter.ToInt32(dr["PropertyCode"]));
                                if (CommentDataRow == null)
                                {
                                    local.Comments = string.Empty;
                                }
                                else
                                {
                                    // Only the first column of the comment row, Comments, is used.
                                    local.Comments = CommentDataRow[0].ToString();
                                }
                            }

                            //Create the address
                            addDAO.CreateAddress(local, server);

                            //Procedure history creation data
                            history.Action = "Append";
                            // Create and update write different Action and ProcedureName values;
                            // the procedure name spans two lines.
                            history.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "New Address";
                        }
                        else
                        {
                            // On the update path, the local object takes the existing record's
                            // PropertyCode below, so UpdateAddress targets the server row rather
                            // than the device's code.
                            if (this.CopySurveyorsNotes)
                            {
                                DataRow CommentDataRow = localServer.GetDataRow("select Comments from [lsSurveysComments] where [PropertyCode] = " +
                                    ConvertAdapter.ToInt32(dr["PropertyCode"]));
                                if (CommentDataRow == null)
                                {
                                    local.Comments = string.Empty;
                                }
                                else
                                {
                                    local.Comments = CommentDataRow[0].ToString();
                                }
                            }
                            else
                            {
                                // Without CopySurveyorsNotes, an update keeps the server's
                                // existing comments, whereas a new address has no comments
                                // assigned.
                                local.Comments = existing.Comments;
                            }

                            //Load existing data
                            local.PropertyCode = existing.PropertyCode;

                            //Update the table in the server database
                            addDAO.UpdateAddress(local, server);

                            //Procedure history creation data
                            history.Action = "Update";
                            // From here both paths share the same history and logging steps.
                            history.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "Edit Address";
                        }

                        //Create History
                        history.TableName = "Surveys - Properties";
                        //Load History UPRN
                        history.UPRN = local.UPRN;
                        // The history entry is labelled with the imported address, not the
                        // previous one.
                        history.Address = local.FormattedAddress;
                        history.RecordDescription = string.Empty;
                        // Receives the previous record, which is null on the create path, along
                        // with the imported one.
                        history.GetChangesAddress(existing, local);

                        //Add information
                        HistoryDao hisDAO = new HistoryDao();
                        // A history row and a transmission log entry are written for every
                        // imported address, new or updated; addresses that fail the import filter
                        // get neither.
                        hisDAO.CreateHistory(history, server);

                        //Create transaction log
                        TransmissionLogDao TranDAO = new TransmissionLogDao();                       
                        // The log is written after the address itself has been created or updated.
                        TranDAO.CreateLog(local, server);
                    }
                }
            }
            catch (Exception Ex)
            {
                // Any failure, including a name that cannot be resolved to a code, stops the whole
                // address import with this message.
                throw new Exception("Unable to import Address data.", Ex);
            }
            finally
            {
                // The comments connection is released whether the import finished or failed.
                localServer.Dispose();
            }
        }
    }
}
