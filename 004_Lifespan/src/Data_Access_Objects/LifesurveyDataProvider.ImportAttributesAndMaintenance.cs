/*
 * Copies surveyed property attributes and planned-maintenance records from the survey-side
 * DataTables into the office SQL Server database. Each importer walks its survey table row by row
 * and keeps a row only when ImportAllSurveys is set or SurveyComponentWasUpdated reports a change
 * for that survey property. It resolves the office property code from the row's UPRN and runs a
 * consistency routine whenever that code differs from the previous kept row's. Rows whose lookup
 * codes are missing from the office lookup tables are skipped without notice. Existing office
 * records are updated and new ones inserted, and rows whose Updated flag is not true add a "Not
 * Updated" transmission log entry. The maintenance import also rebuilds future-works rows,
 * repeating replacements across a 50-year window, and writes a history record.
 */
using System;

using System.Data.SqlClient;
using System.Data.OleDb;
using System.IO;
using System.Data;
using System.Data.SqlServerCe;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using static Lifespan.Business_Objects.MaintenanceBusObj;

namespace Lifespan.Data_Access_Objects
{
    public partial class LifesurveyDataProvider
    {
        /// <summary>
        /// Upserts one office property attribute per kept survey row, keyed by office property code
        /// and attribute name. The value code comes from the office value lookup when the attribute
        /// uses a value list.
        /// </summary>
        private void ImportPropertyAttributes(SQLServer server)
        {
            SQLCeServer sqlCeServer = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));
            AddressDao addressDao = new AddressDao();
            PropertyAttributeDao propertyAttributeDao = new PropertyAttributeDao();
            LookupPropertyAttributeDao lookupPropertyAttributeDao = new LookupPropertyAttributeDao();
            LookupPropertyValueDao lookupPropertyValueDao = new LookupPropertyValueDao();

            LookupPropertyAttribute lookupPropertyAttribute;
            int valueCode;
            string uPRN = string.Empty;
            // Seeded with -1 so the first kept row triggers MakePropertyAttributesConsistent,
            // unless GetPropertyCode returns -1 for it.
            int propertyCodeLastTime = -1;
            int propertyCode;

            this.UpdateOverallProgress("Importing Property Attributes", true);

            try {
                // Both office tables are loaded once before the loop. Each row is then checked in
                // memory rather than by querying the server.
                DataTable surveyPropertyAttributesTable = PropertyAttributesTable;
                DataTable officePropertyAttributesTable = server.GetDataTable("select [Attribute], [ValueList], [AttributeCode] from [Lookup - Property - Attributes]");
                DataTable officeValuesTable = server.GetDataTable("select [Value], [AttributeCode] from [Lookup - Property - Values]");

                ResetProgress(surveyPropertyAttributesTable.Rows.Count, 1);
                for (int count = 0; count < surveyPropertyAttributesTable.Rows.Count; count++) {
                    // The counter is one-based for display, so the third of ten rows shows
                    // "Importing 3 / 10".
                    this.UpdateProgress("Importing " + (count + 1) + " / " + surveyPropertyAttributesTable.Rows.Count, true);
                    DataRow surveyPropertyAttributesRow = surveyPropertyAttributesTable.Rows[count];
                    // Each row names its own property by UPRN, so consecutive rows can belong to
                    // different properties.
                    uPRN = surveyPropertyAttributesRow["UPRN"].ToString();

                    // This call receives the survey-side PropertyCode column, not the office code.
                    // The office code is only resolved below, from the UPRN.
                    bool componentWasUpdated = SurveyComponentWasUpdated(surveyPropertyAttributesTable, Convert.ToInt32(surveyPropertyAttributesRow["PropertyCode"]));
                    if (ImportAllSurveys || componentWasUpdated) {
                        // Office property code for this UPRN. All office records written for this
                        // row are keyed by it.
                        propertyCode = addressDao.GetPropertyCode(uPRN, server);
                        // The consistency routine runs once for each run of adjacent rows that
                        // share an office property code. If rows for one property are not
                        // adjacent, it runs again each time that property reappears.
                        if (propertyCodeLastTime != propertyCode) {
                            // this is a new property code.  Need to make the data consistent!
                            MakePropertyAttributesConsistent(surveyPropertyAttributesTable, propertyCode, Convert.ToInt32(surveyPropertyAttributesRow["PropertyCode"]), server);
                        }
                        // Only kept rows update this value, so skipped rows in between do not
                        // force a second consistency pass.
                        propertyCodeLastTime = propertyCode;

                        // DataTable.Select takes a filter expression, so the attribute name is
                        // quoted and passed through SafeSqlLiteral. This keeps an apostrophe in
                        // the name from breaking the expression. No match sends the row to the
                        // empty else branch, so it is not imported.
                        DataRow[] lookupRows = officePropertyAttributesTable.Select("Attribute = '" + surveyPropertyAttributesRow["Attribute"].ToString().SafeSqlLiteral() + "'");
                        if (lookupRows.Length > 0) {
                            //This attribute still exists in the office lookup table.
                            lookupPropertyAttribute = lookupPropertyAttributeDao.SelectLookupPropertyAttribute(surveyPropertyAttributesRow["Attribute"].ToString(), server);
                            // Only value-list attributes get a looked-up code. A value missing
                            // from the office value lookup yields null and is stored as code 0.
                            if (lookupPropertyAttribute.ValueList) {
                                //Only bother with value codes if they use the value list
                                LookupPropertyValue lpv;
                                lpv = lookupPropertyValueDao.SelectLookupPropertyValue(lookupPropertyAttribute.AttributeCode, surveyPropertyAttributesRow["Value"].ToString(), server);
                                if (lpv == null)
                                    valueCode = 0;
                                else
                                    valueCode = lpv.ValueCode;
                            } else {
                                // Free-text attributes always store value code 0.
                                valueCode = 0;
                            }

                            var propertyAttribute = new PropertyAttribute();
                            propertyAttribute.Attribute = ConvertAdapter.ToString(surveyPropertyAttributesRow["Attribute"]);
                            // MenuOrder comes from the office lookup row, not from the survey, so
                            // the office ordering wins.
                            propertyAttribute.MenuOrder = ConvertAdapter.ToInt16(lookupPropertyAttribute.MenuOrder);
                            propertyAttribute.PropertyCode = addressDao.GetPropertyCode(uPRN, server);
                            propertyAttribute.Value = ConvertAdapter.ToString(surveyPropertyAttributesRow["Value"]);
                            propertyAttribute.ValueCode = ConvertAdapter.ToInt32(valueCode);
                            propertyAttribute.Updated = ConvertAdapter.ToBoolean(surveyPropertyAttributesRow["Updated"]);
                            propertyAttribute.SurveyorName = ConvertAdapter.ToString(surveyPropertyAttributesRow["SurveyorName"]);
                            // A missing survey date stays null instead of defaulting to a date.
                            propertyAttribute.SurveyDate = ConvertAdapter.ToNullableDateTime(surveyPropertyAttributesRow["SurveyDate"]);

                            // The upsert key is the office property code plus attribute name. The
                            // same attribute surveyed twice for one property overwrites the
                            // earlier write in this run.
                            PropertyAttribute existingPropertyAttribute = propertyAttributeDao.SelectPropertyAttribute(propertyAttribute.PropertyCode, propertyAttribute.Attribute, server);
                            if (existingPropertyAttribute == null) {
                                //Insert
                                propertyAttributeDao.CreatePropertyAttribute(propertyAttribute, server);
                            } else {
                                //Update
                                propertyAttribute.AttributeCode = existingPropertyAttribute.AttributeCode;
                                // AttributeCode is copied from the existing record first, which
                                // points the update at that record.
                                propertyAttributeDao.UpdatePropertyAttribute(propertyAttribute, server);
                            }

                            // Rows not marked Updated are still written, and also logged with
                            // Order 4 under "Property Attributes". Maintenance rows log with Order
                            // 5.
                            if (propertyAttribute.Updated == false) {
                                var transmissionLogAttribute = new TransmissionLogAttribute();
                                transmissionLogAttribute.Attribute = propertyAttribute.Attribute + " : " + propertyAttribute.Value;
                                transmissionLogAttribute.ErrorDescription = "Not Updated";
                                transmissionLogAttribute.Order = 4;
                                transmissionLogAttribute.PropertyCode = propertyAttribute.PropertyCode;
                                transmissionLogAttribute.Type = "Property Attributes";
                                TransmissionLogDao transmissionLogDao = new TransmissionLogDao();
                                transmissionLogDao.CreateTransmissionLogAttribute(transmissionLogAttribute, server);
                            }
                        } else {
                            //Don't import attributes that no longer exist in the office lookup table. 
                        }
                    }
                }
            } catch (Exception ex) {
                // Any failure ends the loop, and the original exception is kept as the inner
                // exception. This method does not roll back rows already written.
                throw new Exception("Unable to import Property Attributes data.", ex);
            } finally {
                // Runs in finally, so the local connection object is released on both success and
                // failure.
                sqlCeServer.Dispose();
            }
        }

        /// <summary>
        /// For each kept survey row whose referenced codes all exist in the office lookups and
        /// whose rates item is not locked, this upserts a maintenance header keyed by property,
        /// group and item. It then deletes that header's future works and recreates repair and
        /// replacement data rows. Finally it writes a history record and, when needed, a
        /// transmission log entry.
        /// </summary>
        private void ImportMaintenance(SQLServer server)
        {
            SQLCeServer sqlCeServer = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));
            AddressDao addressDao = new AddressDao();
            MaintenanceDao maintenanceDao = new MaintenanceDao();
            MaintenanceData maintenanceData;
            RatesDao ratesDao = new RatesDao();
            RatesHeader ratesHeader;
            RatesData ratesData;
            string uPRN = string.Empty;
            // Seeded with -1 for the same reason as in the attribute import: the first kept row
            // triggers MakePlannedMaintenanceConsistent.
            int propertyCodeLastTime = -1;
            int propertyCode;

            this.UpdateOverallProgress("Importing Planned Maintenance", true);

            try {
                DataTable surveyMaintenanceTable = MaintenanceTable;
                // These code-only lookup tables are loaded once and used only for existence checks
                // in the conditions below.
                DataTable officeRatesTypeTable = server.GetDataTable("select [RatesTypeCode] from [Lookup - Rates Types]");
                DataTable officeMaintenanceGroupTable = server.GetDataTable("select [MaintenanceGroupCode] from [Lookup - Maintenance Groups]");
                DataTable officeRatesGroupTable = server.GetDataTable("select [RatesGroupCode] from [Lookup - Rates Groups]");
                DataTable officeRatesItemTable = server.GetDataTable("select [RatesItemCode] from [Lookup - Rates Items]");
                DataTable officeRatesHeaderTable = server.GetDataTable("select [RatesHeaderCode] from [Lookup - Rates Header]");
                DataTable officeRatesDataTable = server.GetDataTable("select [RatesDataCode] from [Lookup - Rates Data]");
                DataTable officeConditionsTable = server.GetDataTable("select [ConditionCode] from [Lookup - Condition Codes]");
                DataTable officePrioritiesTable = server.GetDataTable("select [PriorityCode] from [Lookup - Priority Codes]");

                ResetProgress(surveyMaintenanceTable.Rows.Count, 1);
                for (int count = 0; count < surveyMaintenanceTable.Rows.Count; count++) {
                    this.UpdateProgress("Importing " + (count + 1) + " / " + surveyMaintenanceTable.Rows.Count, true);
                    DataRow surveyMaintenanceRow = surveyMaintenanceTable.Rows[count];
                    uPRN = surveyMaintenanceRow["UPRN"].ToString();

                    // As above, this takes the survey-side PropertyCode, while the office code
                    // comes from the UPRN.
                    bool componentWasUpdated = SurveyComponentWasUpdated(surveyMaintenanceTable, Convert.ToInt32(surveyMaintenanceRow["PropertyCode"]));
                    if (ImportAllSurveys || componentWasUpdated) {
                        propertyCode = addressDao.GetPropertyCode(uPRN, server);
                        // Runs once for each run of adjacent rows with the same office property
                        // code.
                        if (propertyCodeLastTime != propertyCode) {
                            // this is a new property code.  Need to make the data consistent!
                            MakePlannedMaintenanceConsistent(surveyMaintenanceTable, propertyCode, Convert.ToInt32(surveyMaintenanceRow["PropertyCode"]), server);
                        }
                        propertyCodeLastTime = propertyCode;

                        // All five core codes must exist in the office lookups, otherwise the row
                        // is skipped without a log. The raw cell text goes straight into a numeric
                        // filter, so an empty cell leaves an incomplete expression, which Select
                        // rejects with an exception that aborts the import.
                        if (officeRatesTypeTable.Select("RatesTypeCode = " + surveyMaintenanceRow["RatesTypeCode"].ToString()).Length > 0
                            && officeMaintenanceGroupTable.Select("MaintenanceGroupCode = " + surveyMaintenanceRow["MaintenanceGroupCode"].ToString()).Length > 0
                            && officeRatesGroupTable.Select("RatesGroupCode = " + surveyMaintenanceRow["RatesGroupCode"].ToString()).Length > 0
                            && officeRatesItemTable.Select("RatesItemCode = " + surveyMaintenanceRow["RatesItemCode"].ToString()).Length > 0
                            && officeRatesHeaderTable.Select("RatesHeaderCode = " + surveyMaintenanceRow["RatesHeaderCode"].ToString()).Length > 0) {
                            // Contains("Replace") matches both "Replace Only" and "Repair and
                            // Replace", and only those rows need valid replacement header, data,
                            // condition and priority codes. A "Repair Only" row passes this test
                            // outright.
                            if (!surveyMaintenanceRow["ActionType"].ToString().Contains("Replace")
                                || (officeRatesHeaderTable.Select("RatesHeaderCode = " + surveyMaintenanceRow["ReplaceRatesHeaderCode"].ToString()).Length > 0
                                    && officeRatesDataTable.Select("RatesDataCode = " + surveyMaintenanceRow["ReplaceRatesDataCode"].ToString()).Length > 0
                                    && officeConditionsTable.Select("ConditionCode = " + surveyMaintenanceRow["ReplaceConditionCode"].ToString()).Length > 0
                                    && officePrioritiesTable.Select("PriorityCode = " + surveyMaintenanceRow["ReplacePriorityCode"].ToString()).Length > 0)) {
                                // Repair codes are checked the same way, for any ActionType
                                // containing "Repair". An ActionType containing neither word
                                // passes both tests and gets a header, but neither data branch
                                // below matches it.
                                if (!surveyMaintenanceRow["ActionType"].ToString().Contains("Repair")
                                    || (officeRatesDataTable.Select("RatesDataCode = " + surveyMaintenanceRow["RepairRatesDataCode"].ToString()).Length > 0
                                        && officeConditionsTable.Select("ConditionCode = " + surveyMaintenanceRow["RepairConditionCode"].ToString()).Length > 0
                                        && officePrioritiesTable.Select("PriorityCode = " + surveyMaintenanceRow["RepairPriorityCode"].ToString()).Length > 0)) {

                                    // check that the maintenance_headers record hasn't been locked!
                                    // this could occur if the survey was received prior to the completion of a planned maintenance update.
                                    DataRow locked_item_row = server.GetDataRow($@"
select [RatesItemCode]
from [Lookup - Rates Items]
where [RatesItemCode] = {ConvertAdapter.ToInt32(surveyMaintenanceRow["RatesItemCode"])}
and [IsLocked] = 1 
");

                                    // A null result means the rates item is not locked. A locked
                                    // item is skipped entirely: no header, data, history or log
                                    // entry is written.
                                    if (locked_item_row == null) {
                                        var header = new MaintenanceHeader();
                                        // Resolves the office property code from the UPRN again,
                                        // giving the same code the loop already holds.
                                        header.PropertyCode = addressDao.GetPropertyCode(uPRN, server);
                                        header.ActionType = ConvertAdapter.ToString(surveyMaintenanceRow["ActionType"]);
                                        header.MaintenanceGroupCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["MaintenanceGroupCode"]);
                                        header.RatesHeaderCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["RatesHeaderCode"]);
                                        header.RatesItemCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["RatesItemCode"]);
                                        header.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(surveyMaintenanceRow["RatesHeaderCode"]);
                                        // The replacement header code is copied from the survey
                                        // for every action type, including "Repair Only".
                                        header.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(surveyMaintenanceRow["ReplaceRatesHeaderCode"]);
                                        // Indexing [0] needs a returned row. This holds because
                                        // the group code was confirmed in the office lookup above.
                                        // The item name on the next line relies on the same
                                        // earlier check.
                                        header.MaintenanceGroup = server.GetDataRow("SELECT TOP 1 [MaintenanceGroup] FROM [Lookup - Maintenance Groups] WHERE [MaintenanceGroupCode] = " + header.MaintenanceGroupCode)[0].ToString();
                                        header.Item = server.GetDataRow("SELECT TOP 1 [Item] FROM [Lookup - Rates Items] WHERE [RatesItemCode] = " + header.RatesItemCode)[0].ToString();
                                        header.Updated = ConvertAdapter.ToBoolean(surveyMaintenanceRow["Updated"]);
                                        header.SurveyorName = ConvertAdapter.ToString(surveyMaintenanceRow["SurveyorName"]);
                                        header.SurveyDate = ConvertAdapter.ToNullableDateTime(surveyMaintenanceRow["SurveyDate"]);
                                        // The surveyed installation date is kept only when
                                        // inserting. The update path below replaces it with the
                                        // office value.
                                        header.InstallationDate = ConvertAdapter.ToNullableDateTime(surveyMaintenanceRow["InstallationDate"]);
                                        header.Status = ConvertAdapter.ToString(surveyMaintenanceRow["Status"]);
                                        header.StatusComments = ConvertAdapter.ToString(surveyMaintenanceRow["StatusComments"]);

                                        // History is filled in after the data rows are written,
                                        // with Action and ProcedureName chosen by the insert or
                                        // update branch.
                                        var history = new History();

                                        MaintenanceHeader existingHeader;

                                        // The upsert key is property, maintenance group and rates
                                        // item. existingHeader stays null on insert, and later
                                        // feeds the history change comparison.
                                        existingHeader = maintenanceDao.SelectMaintenanceHeader(header.PropertyCode, header.MaintenanceGroupCode, header.RatesItemCode, server);
                                        if (existingHeader == null) {
                                            //Insert
                                            maintenanceDao.CreateMaintenanceHeader(header, server);
                                            // The new header code is read back after insert
                                            // because the data rows below must link to it.
                                            header.MaintenanceHeaderCode = maintenanceDao.GetMaintenanceHeaderCode(header.PropertyCode, header.MaintenanceGroupCode, header.RatesItemCode, server);
                                            history.Action = "Append";
                                            history.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "New Planned Maintenance Record";
                                        } else {
                                            //Update
                                            header.MaintenanceHeaderCode = existingHeader.MaintenanceHeaderCode;
                                            // Keeps the office installation date, so a survey
                                            // update never changes it.
                                            header.InstallationDate = existingHeader.InstallationDate;
                                            maintenanceDao.UpdateMaintenanceHeader(header, server);
                                            history.Action = "Update";
                                            history.ProcedureName = "Receive Property Surveys" + Environment.NewLine + "Edit Planned Maintenance Attribute";
                                        }

                                        // delete all future works where the MaintnanceHeaderCode is the same
                                        // we don't want to be left with two sets of maintenance data for the same maintenace record!
                                        maintenanceDao.DeleteFutureWorks(header.MaintenanceHeaderCode, server);

                                        // Repair writes exactly one data row, due in the current
                                        // financial year, with remaining life 0. Its codes come
                                        // from the header's own rates header and the survey's
                                        // repair rates data.
                                        if (header.ActionType == "Repair Only" || header.ActionType == "Repair and Replace") {
                                            ratesHeader = ratesDao.SelectRatesHeader(header.RatesHeaderCode, server);
                                            ratesData = ratesDao.SelectRatesData(ConvertAdapter.ToInt32(surveyMaintenanceRow["RepairRatesDataCode"]), server);
                                            maintenanceData = new MaintenanceData();
                                            maintenanceData.PropertyCode = header.PropertyCode;
                                            maintenanceData.MaintenanceHeaderCode = header.MaintenanceHeaderCode;
                                            maintenanceData.Category1Code = ratesData.Category1Code;
                                            maintenanceData.Category2Code = ratesData.Category2Code;
                                            maintenanceData.Category3Code = ratesData.Category3Code;
                                            maintenanceData.Category4Code = ratesData.Category4Code;
                                            maintenanceData.MaintenanceGroupCode = header.MaintenanceGroupCode;
                                            maintenanceData.RatesHeaderCode = header.RatesHeaderCode;
                                            maintenanceData.RatesItemCode = header.RatesItemCode;
                                            maintenanceData.RatesDataCode = ratesData.RatesDataCode;
                                            maintenanceData.ElementCode = ratesHeader.ElementCode;
                                            maintenanceData.SubelementCode = ratesHeader.SubelementCode;
                                            maintenanceData.ActionType = "Repair";
                                            // GetFinancialYear is applied to today's date. The
                                            // result is also copied into OriginalActionYear below,
                                            // so the original and current years start equal.
                                            maintenanceData.ActionYear = Convert.ToInt16(FinancialYear.GetFinancialYear(System.DateTime.Today));
                                            maintenanceData.RemainingLife = 0;
                                            maintenanceData.ConditionCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["RepairConditionCode"]);
                                            maintenanceData.PriorityCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["RepairPriorityCode"]);
                                            maintenanceData.Quantity = ConvertAdapter.ToDouble(surveyMaintenanceRow["RepairQuantity"]);
                                            maintenanceData.CostOverride = ConvertAdapter.ToBoolean(surveyMaintenanceRow["RepairCostOverride"]);
                                            maintenanceData.Cost = ConvertAdapter.ToDouble(surveyMaintenanceRow["RepairCost"]);
                                            maintenanceData.ScaffoldCode = ConvertAdapter.ToString(surveyMaintenanceRow["RepairScaffoldCode"]);
                                            maintenanceData.ScaffoldCost = ConvertAdapter.ToDouble(surveyMaintenanceRow["RepairScaffoldCost"]);
                                            maintenanceData.ScaffoldQuantity = ConvertAdapter.ToInt16(surveyMaintenanceRow["RepairScaffoldQuantity"]);
                                            maintenanceData.Completed = false;
                                            // Original* fields snapshot the surveyed values at
                                            // creation time.
                                            maintenanceData.OriginalActionYear = maintenanceData.ActionYear;
                                            maintenanceData.OriginalCompleted = false;
                                            maintenanceData.OriginalCost = maintenanceData.Cost;
                                            maintenanceData.OriginalScaffoldCost = maintenanceData.ScaffoldCost;
                                            maintenanceDao.CreateMaintenanceData(maintenanceData, server);
                                        }

                                        // Replace writes one or more rows. Its rates header comes
                                        // from the survey's replacement header code, not from the
                                        // header's current one.
                                        if (header.ActionType == "Replace Only" || header.ActionType == "Repair and Replace") {
                                            ratesHeader = ratesDao.SelectRatesHeader(ConvertAdapter.ToInt32(surveyMaintenanceRow["ReplaceRatesHeaderCode"]), server);
                                            ratesData = ratesDao.SelectRatesData(ConvertAdapter.ToInt32(surveyMaintenanceRow["ReplaceRatesDataCode"]), server);
                                            maintenanceData = new MaintenanceData();
                                            maintenanceData.PropertyCode = header.PropertyCode;
                                            maintenanceData.MaintenanceHeaderCode = header.MaintenanceHeaderCode;
                                            maintenanceData.Category1Code = ratesData.Category1Code;
                                            maintenanceData.Category2Code = ratesData.Category2Code;
                                            maintenanceData.Category3Code = ratesData.Category3Code;
                                            maintenanceData.Category4Code = ratesData.Category4Code;
                                            maintenanceData.MaintenanceGroupCode = header.MaintenanceGroupCode;
                                            // Taken from the replacement rates header, so it can
                                            // differ from header.RatesHeaderCode.
                                            maintenanceData.RatesHeaderCode = ratesHeader.RatesHeaderCode;
                                            maintenanceData.RatesItemCode = header.RatesItemCode;
                                            maintenanceData.RatesDataCode = ratesData.RatesDataCode;
                                            maintenanceData.ElementCode = ratesHeader.ElementCode;
                                            maintenanceData.SubelementCode = ratesHeader.SubelementCode;
                                            maintenanceData.ActionType = "Replace";
                                            maintenanceData.ConditionCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["ReplaceConditionCode"]);
                                            maintenanceData.PriorityCode = ConvertAdapter.ToInt32(surveyMaintenanceRow["ReplacePriorityCode"]);
                                            maintenanceData.RemainingLife = ConvertAdapter.ToInt16(surveyMaintenanceRow["ReplaceRemainingLife"]);
                                            maintenanceData.Quantity = ConvertAdapter.ToDouble(surveyMaintenanceRow["ReplaceQuantity"]);
                                            maintenanceData.CostOverride = ConvertAdapter.ToBoolean(surveyMaintenanceRow["ReplaceCostOverride"]);
                                            maintenanceData.Cost = ConvertAdapter.ToDouble(surveyMaintenanceRow["ReplaceCost"]);
                                            maintenanceData.ScaffoldCode = ConvertAdapter.ToString(surveyMaintenanceRow["ReplaceScaffoldCode"]);
                                            maintenanceData.ScaffoldCost = ConvertAdapter.ToDouble(surveyMaintenanceRow["ReplaceScaffoldCost"]);
                                            maintenanceData.ScaffoldQuantity = ConvertAdapter.ToInt16(surveyMaintenanceRow["ReplaceScaffoldQuantity"]);
                                            maintenanceData.OriginalCost = maintenanceData.Cost;
                                            maintenanceData.OriginalScaffoldCost = maintenanceData.ScaffoldCost;
                                            // The survey's completed flag applies to the first row
                                            // only. The loop clears it before writing later rows.
                                            maintenanceData.Completed = ConvertAdapter.ToBoolean(surveyMaintenanceRow["ReplaceCompleted"]);

                                            // A completed replacement is dated to the current
                                            // financial year. Otherwise the remaining life is
                                            // added, so financial year Y with remaining life 7
                                            // gives Y + 7.
                                            if (maintenanceData.Completed == true) {
                                                //If the Completed box is checked in the survyors db but is not updated in the main system the item will return to the previous render year
                                                maintenanceData.ActionYear = Convert.ToInt16(FinancialYear.GetFinancialYear(System.DateTime.Today));
                                            } else {
                                                maintenanceData.ActionYear = ConvertAdapter.ToInt16(FinancialYear.GetFinancialYear(System.DateTime.Today) + ConvertAdapter.ToInt16(surveyMaintenanceRow["ReplaceRemainingLife"]));
                                            }

                                            // Changes only the in-memory ratesData. A life of at
                                            // least 1 is what lets the loop below advance and end.
                                            if (ratesData.Life <= 0) { ratesData.Life = 50 /*We cannot support items with 0 life span, so cap them at 50 years*/; }

                                            // The window ends at calendar year T + 49, where T is
                                            // today's year. A later start is pulled back to T + 49
                                            // with the long-life condition code. For example, a
                                            // remaining life of 60 gives a start past T + 49, so
                                            // exactly one row at T + 49 is written.
                                            if (maintenanceData.ActionYear > System.DateTime.Today.Year + 50/*Lifespans we support*/ - 1) {
                                                maintenanceData.ActionYear = Convert.ToInt16(System.DateTime.Today.Year + 50/*Lifespans we support*/ - 1);
                                                maintenanceData.ConditionCode = ratesDao.GetLongLifeConditionCode(server);
                                            }

                                            bool firstRun;
                                            firstRun = true;

                                            // Writes a row, then steps by the rates life until the
                                            // year passes T + 49. A start of T + 3 with life 20
                                            // writes rows for T + 3, T + 23 and T + 43, and stops
                                            // at T + 63.
                                            while (maintenanceData.ActionYear <= System.DateTime.Today.Year + 50/*Lifespans we support*/ - 1) {
                                                // Each row records its own year and completed state
                                                // as its originals, so every later row's original
                                                // values equal its projected values.
                                                maintenanceData.OriginalActionYear = maintenanceData.ActionYear;
                                                maintenanceData.OriginalCompleted = maintenanceData.Completed;

                                                // Saves the year before the increment so the audit
                                                // update below targets the row just created.
                                                int ActionYear = maintenanceData.ActionYear;

                                                maintenanceDao.CreateMaintenanceData(maintenanceData, server);

                                                maintenanceData.ActionYear += ratesData.Life;

                                                // Only the first row, which carries the surveyed
                                                // values, gets SurveyorActionYearAudit set from its
                                                // ActionYear. The update matches on header code and
                                                // that year.
                                                if (firstRun == true) {
                                                    // this is the original row! it will be the only row with a modified surveyor action year
                                                    // it will also be the only original row with reconstructed values
                                                    server.Execute($@"
update [Surveys - Maintenance - Data]
set [SurveyorActionYearAudit] = [ActionYear]
where [MaintenanceHeaderCode] = {maintenanceData.MaintenanceHeaderCode}
and [ActionYear] = {ActionYear}");

                                                    // Later rows start from the first condition code if
                                                    // the surveyed item was just completed, and from the
                                                    // default condition code otherwise.
                                                    if (maintenanceData.Completed == true) {
                                                        maintenanceData.ConditionCode = ratesDao.GetFirstConditionCode(server);
                                                    } else {
                                                        maintenanceData.ConditionCode = ratesDao.GetDefaultConditionCode(server);
                                                    }

                                                    // Later rows are always projected as not completed
                                                    // and share the first priority code.
                                                    maintenanceData.Completed = false;

                                                    maintenanceData.PriorityCode = ratesDao.GetFirstPriorityCode(server);
                                                    firstRun = false;
                                                }
                                            }
                                        }

                                        // History is recorded against the data table, for both
                                        // inserted and updated headers.
                                        history.TableName = "Surveys - Maintenance - Data";
                                        history.UPRN = uPRN;
                                        history.Address = addressDao.GetAddress(header.PropertyCode, server);
                                        history.RecordDescription = string.Empty;
                                        // Compares existingHeader with the new header.
                                        // existingHeader is null when the header was just
                                        // inserted.
                                        history.GetChangesMaintenance(existingHeader, header);

                                        var historyDao = new HistoryDao();
                                        historyDao.CreateHistory(history, server);

                                        // The Updated cell is converted through its string form.
                                        // Any value that does not convert to true logs "Not
                                        // Updated" with Order 5 under "Planned Maintenance".
                                        if (!(ConvertAdapter.ToBoolean(surveyMaintenanceRow["Updated"].ToString()) == true)) {
                                            var transmissionLog = new TransmissionLogAttribute();
                                            // The log names the item by maintenance group and item
                                            // text, which were read from the office lookups above.
                                            transmissionLog.Attribute = header.MaintenanceGroup + " : " + header.Item;
                                            transmissionLog.ErrorDescription = "Not Updated";
                                            transmissionLog.Order = 5;
                                            transmissionLog.PropertyCode = header.PropertyCode;
                                            transmissionLog.Type = "Planned Maintenance";
                                            TransmissionLogDao transmissionLogDao = new TransmissionLogDao();
                                            transmissionLogDao.CreateTransmissionLogAttribute(transmissionLog, server);
                                        }
                                    } else {
                                        // Item was locked - do not import it!
                                    }
                                }
                            }
                        }
                    }
                }
            } catch (Exception ex) {
                // Any failure ends the loop and is wrapped with the original as the inner
                // exception. Rows already written are not rolled back here.
                throw new Exception("Unable to import Maintenance data.", ex);
            } finally {
                // Runs in finally, so the local connection object is released whether the import
                // succeeds or fails.
                sqlCeServer.Dispose();
            }
        }
    }
}
