/*
 * Builds offline survey databases by copying data from the SQL Server database into SQL Server
 * Compact files under LocalPath. Lookups, addresses and survey results go to tables whose copy
 * call passes "surveys", the base name of surveys.sdf. The RdSAP energy data and its reference
 * tables pass "lsEPC", the base name of lsEPC.sdf. One private method runs a fixed sequence of
 * CopyTableFromSQLToSDF calls, each pairing a server query with a target table name and that base
 * name, with progress updates and calls to other members of this partial class in between.
 * Property-specific queries share the SelectionCriteria filter, and indexes and extra columns are
 * added directly to the compact files only after the tables they touch exist.
 */
using System;
using System.IO;
using Lifespan.Core;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects {
    public partial class LifesurveyDataProvider {
        /// <summary>
        /// Runs the whole export in a fixed order: lookup tables, the address list, survey lists
        /// and per-property survey tables, then asbestos, photographs, maintenance, signature and
        /// template steps, fire tables, RdSAP data with its column additions, the energy reference
        /// tables, the optional clearing of updated flags and finally the settings table. An
        /// exception stops the sequence at the failing step and reaches the caller. Nothing in this
        /// method removes tables already copied by earlier steps, and the surveys.sdf connection in
        /// sa is disposed on every exit path.
        /// </summary>
        private void CopyTablesFromSQLToSDF() {
            // Reused for each long query. Most of them end with "WHERE " plus SelectionCriteria,
            // so that filter must be a valid SQL condition that can refer to [Surveys -
            // Properties] columns, because every such query includes that table.
            string query;

            // Connection to surveys.sdf in LocalPath, used in this method only to create indexes
            // on tables after they have been copied. It is created before the try block so the
            // finally block can always dispose it. The RdSAP column changes use their own
            // connection to lsEPC.sdf instead.
            SQLCeServer sa = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "surveys.sdf"));

            try {
                #region Copy lookup tables

                // Each section first sets the overall status text and then resets the step
                // progress before its group of copies, so a slow section can be told apart from
                // the others while the export runs.
                UpdateOverallProgress("Exporting Data (lookups)", true);
                ResetProgress(46, 1);
                // Each lookup query names its server columns explicitly, so the query, not the
                // source table, decides which columns are read, and the result goes to the
                // ls-prefixed target name. Square brackets are needed for server names containing
                // spaces or hyphens and for reserved words such as Order and Default.
                CopyTableFromSQLToSDF("SELECT DetrArchetypeCode, [Order], ArchetypeName FROM [Lookup - DETR Archetypes]", "lsLookupDetrArchetypes", "surveys");
                // Attributes and their values are copied as two tables; each value row carries
                // AttributeCode, so the compact copies keep the same link from a value back to its
                // attribute.
                CopyTableFromSQLToSDF("SELECT AttributeCode, MenuOrder, Attribute, ValueList FROM [Lookup - Property - Attributes]", "lsLookupPropertyAttributes", "surveys");
                CopyTableFromSQLToSDF("SELECT ValueCode, AttributeCode, MenuOrder, Value FROM [Lookup - Property - Values]", "lsLookupPropertyValues", "surveys");
                // Server names ending in 1 and 2 become compact names ending in A and B; the
                // asbestos locations and the four analysis tables below are renamed the same way,
                // with 1 to 4 becoming A to D.
                CopyTableFromSQLToSDF("SELECT ProblemCode, Problem FROM [Lookup - Specialist Surveys - 1]", "lsLookupSpecialistSurveysA", "surveys");
                // Only rows where both [Default] and NotSpecialist equal 0 are copied. A row with
                // 1 in either column is left out, and so is a row with NULL in either, because a
                // comparison with NULL is never true.
                CopyTableFromSQLToSDF("SELECT SpecialistCode, Specialist, MenuOrder FROM [Lookup - Specialist Surveys - 2] WHERE ([Default] = 0) And (NotSpecialist = 0)", "lsLookupSpecialistSurveysB", "surveys");
                CopyTableFromSQLToSDF("SELECT ConditionCode, Condition, ShortDescription, LongDescription, PercentOfComponentLife, MaximumLife, MinimumLife, AllowPriorityCode, MenuOrder, [Default] , LongLife FROM [Lookup - Condition Codes]", "lsLookupConditionCodes", "surveys");
                CopyTableFromSQLToSDF("SELECT PriorityCode, Priority, ShortDescription, LongDescription, MenuOrder, [Default] FROM [Lookup - Priority Codes]", "lsLookupPriorityCodes", "surveys");
                CopyTableFromSQLToSDF("SELECT ScaffoldCode, Location, Type, Height, Unit, Cost FROM [Lookup - Scaffold]", "lsLookupScaffold", "surveys");
                CopyTableFromSQLToSDF("SELECT RatesTypeCode, Type, MenuOrder FROM [Lookup - Rates Types]", "lsLookupRatesTypes", "surveys");
                // Inner join on RatesGroupCode: a rates group with no maintenance group is
                // dropped, and one with three maintenance groups yields three rows, one for each.
                // The same query is copied again later under the name lsListRatesGroups.
                CopyTableFromSQLToSDF("SELECT [Lookup - Rates Groups].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Maintenance Groups].MaintenanceGroupCode, [Lookup - Rates Groups].[Group], [Lookup - Maintenance Groups].MaintenanceGroup FROM [Lookup - Rates Groups] INNER JOIN [Lookup - Maintenance Groups] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode", "lsLookupRatesGroups", "surveys");
                // Items, headers and data form a chain in which each table carries its parent's
                // code (RatesGroupCode, RatesItemCode, RatesHeaderCode) next to its own, so the
                // compact copies can be walked from group down to data row.
                CopyTableFromSQLToSDF("SELECT RatesGroupCode, RatesItemCode, Item, IsLocked FROM [Lookup - Rates Items]", "lsLookupRatesItems", "surveys");
                CopyTableFromSQLToSDF("SELECT RatesItemCode, RatesHeaderCode, Material, ActionType, [Default] FROM [Lookup - Rates Header]", "lsLookupRatesHeader", "surveys");
                CopyTableFromSQLToSDF("SELECT RatesHeaderCode, RatesDataCode, ActionType, Description , Cost, UOM, Life FROM [Lookup - Rates Data]", "lsLookupRatesData", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Description, Active, [Order] FROM [Lookup - Asbestos - Action]", "lsLookupAsbestosAction", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Description, [Order] FROM [Lookup - Asbestos - Element]", "lsLookupAsbestosElement", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Description, [Order] FROM [Lookup - Asbestos - Location1]", "lsLookupAsbestosLocationA", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Description, [Order] FROM [Lookup - Asbestos - Location2]", "lsLookupAsbestosLocationB", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Name, ShortDescription, LongDescription, NameOrder, DescriptionOrder, Score, MinimumCost, MaximumCost, UOM FROM [Lookup - Asbestos - Material]", "lsLookupAsbestosMaterial", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Name, SubName, ShortDescription, LongDescription, NameOrder, SubNameOrder, DescriptionOrder, Score FROM [Lookup - Asbestos - Priority]", "lsLookupAsbestosPriority", "surveys");
                // The Decent Homes and WHQS cost tables are keyed by AttributeCode and carry the
                // field name each cost applies to. They are copied whole, like the other lookups.
                CopyTableFromSQLToSDF("SELECT AttributeCode, SearchFieldName, Cost FROM [Decent Homes 2 - Costs]", "lsDHCosts", "surveys");
                CopyTableFromSQLToSDF("SELECT AttributeCode, AttributeFieldName, Cost FROM [WHQS - COSTS]", "lsWHQSCosts", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, DwellingType, MenuOrder FROM [HHSRS - Dwelling Types]", "lsHHSRSDwellingTypes", "surveys");
                CopyTableFromSQLToSDF("SELECT Code, Occupancy, MenuOrder FROM [HHSRS - Occupancy]", "lsHHSRSOccupancy", "surveys");
                // Copies every column with select *, so the compact table follows whatever columns
                // the server table has at export time rather than a fixed list.
                CopyTableFromSQLToSDF("select * from [HHSRS - Risks];", "lsHHSRSRisks", "surveys");

                #endregion

                #region Copy [Surveys - Properties] --> [lsAddressAddresses]

                // Address-list rows go to their own table, lsAddressAddresses, separate from
                // lsSurveysAddresses copied later. They are limited by the per-user address list,
                // not by SelectionCriteria.
                UpdateOverallProgress("Exporting Data (addresses)", true);
                ResetProgress(2, 1);
                Utilities.CreateSqlServer();
                // note that we limit the selection of addresses to only those that are in "Address list" 
                // so that export becomes real fast.
                query = "SELECT PropertyCode, DistrictCode, EstateCode, BlockCode, ArchetypeCode, DetrArchetypeCode, Analysis1Code, Analysis2Code, Analysis3Code, Analysis4Code, UPRN, ClonedFromUPRN, Address1, Address2, Town, County, Postcode, SurveyDate, ConsultantName, SurveyorName, SurveyType, CloneType, LeaseProperty, LeaseExpiryDate, SoldProperty, SoldDate, DemolishedProperty, DemolishedDate, TransferedProperty, TransferedDate, ExpiredProperty1, ExpiredDate1, ExpiredProperty2, ExpiredDate2, Rent, Updated, NoAccess "
                    + "FROM [Surveys - Properties]  "
                    + "WHERE ( "
                    + "   SELECT COUNT(*) "
                    + "   FROM [Property Details - Selected Properties - List] "
                    + "   WHERE [Property Details - Selected Properties - List].PropertyCode = [Surveys - Properties].PropertyCode AND "
                    + "   [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "AddressList') > 0";
                // The correlated subquery counts rows in the selected-properties list whose
                // PropertyCode matches and whose UserName equals the SQL user name with
                // AddressList appended; for a user u1 the compared value is 'u1AddressList'. A
                // property is copied when that count is above 0, so a property listed twice is
                // still copied once. SafeSqlLiteral is applied to the user name before it is
                // placed between the quotes.
                CopyTableFromSQLToSDF(query, "lsAddressAddresses", "surveys");
                // The index can only be created after the copy, because CREATE INDEX needs the
                // table to exist in surveys.sdf. The connection in sa is used here rather than the
                // copy method.
                sa.Execute("CREATE INDEX PropertyCode ON [lsAddressAddresses] (PropertyCode ASC)");

                #endregion

                #region Copy [Surveys - Properties] --> [lsSurveysAddresses]

                // The survey section copies the list tables in full, then the per-property tables
                // restricted by SelectionCriteria.
                UpdateOverallProgress("Exporting Data (surveys)", true);
                ResetProgress(64, 1);

                // Copy selection of non property-specific lookup tables
                CopyTableFromSQLToSDF("SELECT DistrictCode, DistrictName FROM [Surveys - Districts]", "lsSurveysDistricts", "surveys");
                // District, estate, block, archetype and analysis lists are copied in full rather
                // than filtered by SelectionCriteria, so every value is present even when only a
                // few properties are exported.
                CopyTableFromSQLToSDF("SELECT EstateCode, EstateName FROM [Surveys - Estates]", "lsSurveysEstates", "surveys");
                CopyTableFromSQLToSDF("SELECT BlockCode, BlockName FROM [Surveys - Blocks]", "lsSurveysBlocks", "surveys");
                CopyTableFromSQLToSDF("SELECT ArchetypeCode, ArchetypeName FROM [Surveys - Archetypes]", "lsSurveysArchetypes", "surveys");
                // Each of the four analysis tables has its columns aliased to AnalysisCode and
                // AnalysisName, so lsSurveysAnalysisA to D share one column layout although the
                // server column names differ.
                CopyTableFromSQLToSDF("SELECT Analysis1Code as AnalysisCode, Analysis1Name as AnalysisName FROM [Surveys - Analysis 1]", "lsSurveysAnalysisA", "surveys");
                CopyTableFromSQLToSDF("SELECT Analysis2Code as AnalysisCode, Analysis2Name as AnalysisName FROM [Surveys - Analysis 2]", "lsSurveysAnalysisB", "surveys");
                CopyTableFromSQLToSDF("SELECT Analysis3Code as AnalysisCode, Analysis3Name as AnalysisName FROM [Surveys - Analysis 3]", "lsSurveysAnalysisC", "surveys");
                CopyTableFromSQLToSDF("SELECT Analysis4Code as AnalysisCode, Analysis4Name as AnalysisName FROM [Surveys - Analysis 4]", "lsSurveysAnalysisD", "surveys");
                // Groups on the value dbo.fnGetStreetName returns for Address1, giving one row per
                // distinct result over all properties, not just selected ones. Unlike the next
                // four lists, it has no empty-value filter.
                CopyTableFromSQLToSDF("SELECT dbo.fnGetStreetName(Address1) AS Street FROM [Surveys - Properties] group BY dbo.fnGetStreetName(Address1)", "lsSurveysStreets", "surveys");
                // GROUP BY with no aggregate returns one row per distinct value. The <> '' test
                // drops empty strings and, because a comparison with NULL is not true, NULLs as
                // well; Address2 values 'A', 'A', '' and NULL give a single row 'A'. The town,
                // county and postcode lists work the same way.
                CopyTableFromSQLToSDF("SELECT Address2 FROM [Surveys - Properties] WHERE (Address2 <> '') group BY Address2", "lsSurveysVillages", "surveys");
                CopyTableFromSQLToSDF("SELECT Town FROM [Surveys - Properties] WHERE (Town <> '') group BY Town", "lsSurveysTowns", "surveys");
                CopyTableFromSQLToSDF("SELECT County FROM [Surveys - Properties] WHERE (County <> '') group BY County", "lsSurveysCounties", "surveys");
                CopyTableFromSQLToSDF("SELECT Postcode FROM [Surveys - Properties] WHERE (Postcode <> '') group BY Postcode", "lsSurveysPostcodes", "surveys");
                // The query text is identical to the lsLookupRatesGroups copy, so the compact file
                // holds the same rows under both names.
                CopyTableFromSQLToSDF("SELECT [Lookup - Rates Groups].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Maintenance Groups].MaintenanceGroupCode, [Lookup - Rates Groups].[Group], [Lookup - Maintenance Groups].MaintenanceGroup FROM [Lookup - Rates Groups] INNER JOIN [Lookup - Maintenance Groups] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode", "lsListRatesGroups", "surveys");
                // Uses nested join syntax: Groups and Items are joined first on RatesGroupCode,
                // and the outer ON clause then joins that result to Types on RatesTypeCode. With
                // inner joins throughout, an item appears only when its group and that group's
                // type both exist.
                CopyTableFromSQLToSDF("SELECT [Lookup - Rates Types].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Rates Items].RatesItemCode, [Lookup - Rates Types].Type, [Lookup - Rates Groups].[Group], [Lookup - Rates Items].Item FROM [Lookup - Rates Types] INNER JOIN [Lookup - Rates Groups] INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Rates Items].RatesGroupCode ON [Lookup - Rates Types].RatesTypeCode = [Lookup - Rates Groups].RatesTypeCode", "lsListRatesItems", "surveys");
                // Extends the item list with the rates header, adding Material: one row per header
                // of each item. An item with no header row is not listed, and an item with two
                // headers appears twice.
                CopyTableFromSQLToSDF("SELECT [Lookup - Rates Types].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Rates Items].RatesItemCode, [Lookup - Rates Header].RatesHeaderCode, [Lookup - Rates Types].Type, [Lookup - Rates Groups].[Group], [Lookup - Rates Items].Item, [Lookup - Rates Header].Material FROM [Lookup - Rates Types] INNER JOIN [Lookup - Rates Groups] INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Rates Items].RatesGroupCode INNER JOIN [Lookup - Rates Header] ON [Lookup - Rates Items].RatesItemCode = [Lookup - Rates Header].RatesItemCode ON [Lookup - Rates Types].RatesTypeCode = [Lookup - Rates Groups].RatesTypeCode", "lsListRatesMaterials", "surveys");

                // copy property specific tables
                //-----------------------------------
                query = "SELECT PropertyCode, DistrictCode, EstateCode, BlockCode, ArchetypeCode, DetrArchetypeCode, Analysis1Code, Analysis2Code, Analysis3Code, Analysis4Code, UPRN, ClonedFromUPRN, Address1, Address2, Town, County, Postcode, SurveyDate, ConsultantName, SurveyorName, SurveyType, CloneType, LeaseProperty, LeaseExpiryDate, SoldProperty, SoldDate, DemolishedProperty, DemolishedDate, TransferedProperty, TransferedDate, ExpiredProperty1, ExpiredDate1, ExpiredProperty2, ExpiredDate2, Rent, Updated, NoAccess, " +
                    "CONVERT(bit, (   SELECT COUNT(*) " +
                    "                  FROM [Property Details - Selected Properties - List] " +
                    "                  WHERE [Property Details - Selected Properties - List].PropertyCode = [Surveys - Properties].PropertyCode AND " +
                    "                  [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "SurveyTemplate'" +
                    "               )" +
                    ") as SurveyTemplate, GovernmentUPRN " +
                    "FROM [Surveys - Properties] WHERE " + SelectionCriteria;
                // Survey addresses are chosen by SelectionCriteria rather than by the address
                // list. SurveyTemplate counts the property's entries in the list whose UserName is
                // the SQL user name with SurveyTemplate appended, and CONVERT to bit turns 0 into
                // 0 and any positive count, for example 2, into 1. GovernmentUPRN follows it, a
                // column the address-list copy does not select.
                CopyTableFromSQLToSDF(query, "lsSurveysAddresses", "surveys");
                // Indexed on PropertyCode after the copy, as with lsAddressAddresses. The
                // per-property tables copied next are all keyed by the same code.
                sa.Execute("CREATE INDEX PropertyCode ON [lsSurveysAddresses] (PropertyCode ASC)");

                // Keeps only properties whose Comments is neither NULL nor matched by LIKE ''. The
                // fourth argument passes the CopySurveyorsNotes setting into the copy.
                // SelectionCriteria is appended after AND, so an unparenthesised OR inside it
                // would bind more loosely than that AND.
                query = "SELECT PropertyCode, Comments FROM [Surveys - Properties] WHERE (NOT (Comments LIKE '' or Comments is null)) AND " + SelectionCriteria;
                CopyTableFromSQLToSDF(query, "lsSurveysComments", "surveys", CopySurveyorsNotes);

                query = "SELECT [Surveys - Properties].PropertyCode, [Surveys - Property Attributes].AttributeCode, [Surveys - Property Attributes].Attribute, " +
                    "       [Surveys - Property Attributes].Value, [Surveys - Property Attributes].Updated, [Surveys - Property Attributes].SurveyorName, " +
                    "       [Surveys - Property Attributes].SurveyDate " +
                    "       FROM [Surveys - Properties] INNER JOIN [Surveys - Property Attributes] ON [Surveys - Properties].PropertyCode = [Surveys - Property Attributes].PropertyCode WHERE " + SelectionCriteria;
                // The inner join yields one row per attribute record of each selected property,
                // and properties with no attributes contribute nothing. Joining through [Surveys -
                // Properties] is what lets SelectionCriteria filter on property columns here and
                // in the survey queries below.
                CopyTableFromSQLToSDF(query, "lsSurveysPropertyAttributes", "surveys", CopyPropertyAttributes);

                query = "SELECT [Surveys - Properties].PropertyCode, [Surveys - Decent Homes 2].DwellingType, [Surveys - Decent Homes 2].SurveyDate, " +
                    "[Surveys - Decent Homes 2].SurveyorName, [Surveys - Decent Homes 2].Comments, [Surveys - Decent Homes 2].CompliantOverride, [Surveys - Decent Homes 2].CompliantOverrideReason, " +
                    "[Surveys - Decent Homes 2].ArchiveDate, [Surveys - Decent Homes 2].RescheduleDate, [Surveys - Decent Homes 2].DH1_1, [Surveys - Decent Homes 2].DH1_2, [Surveys - Decent Homes 2].DH1_3, " +
                    "[Surveys - Decent Homes 2].DH1_4, [Surveys - Decent Homes 2].DH1_5, [Surveys - Decent Homes 2].DH1_6, [Surveys - Decent Homes 2].DH1_7, [Surveys - Decent Homes 2].DH1_8, " +
                    "[Surveys - Decent Homes 2].DH1_9, [Surveys - Decent Homes 2].DH2KeyAge1, [Surveys - Decent Homes 2].DH2KeyAge2, [Surveys - Decent Homes 2].DH2KeyAge3, [Surveys - Decent Homes 2].DH2KeyAge4, " +
                    "[Surveys - Decent Homes 2].DH2KeyAge5, [Surveys - Decent Homes 2].DH2KeyAge6, [Surveys - Decent Homes 2].DH2KeyAge7, [Surveys - Decent Homes 2].DH2KeyAge8, [Surveys - Decent Homes 2].DH2KeyAge9, " +
                    "[Surveys - Decent Homes 2].DH2KeyAge10, [Surveys - Decent Homes 2].DH2KeyAge11, [Surveys - Decent Homes 2].DH2KeyPoor1, [Surveys - Decent Homes 2].DH2KeyPoor2, [Surveys - Decent Homes 2].DH2KeyPoor3, " +
                    "[Surveys - Decent Homes 2].DH2KeyPoor4, [Surveys - Decent Homes 2].DH2KeyPoor5, [Surveys - Decent Homes 2].DH2KeyPoor6, [Surveys - Decent Homes 2].DH2KeyPoor7, [Surveys - Decent Homes 2].DH2KeyPoor8, " +
                    "[Surveys - Decent Homes 2].DH2KeyPoor9, [Surveys - Decent Homes 2].DH2KeyPoor10, [Surveys - Decent Homes 2].DH2KeyPoor11, [Surveys - Decent Homes 2].DH2OtherAge1, [Surveys - Decent Homes 2].DH2OtherAge2, " +
                    "[Surveys - Decent Homes 2].DH2OtherAge3, [Surveys - Decent Homes 2].DH2OtherPoor1, [Surveys - Decent Homes 2].DH2OtherPoor2, [Surveys - Decent Homes 2].DH2OtherPoor3, [Surveys - Decent Homes 2].DH3_1, " +
                    "[Surveys - Decent Homes 2].DH3_2, [Surveys - Decent Homes 2].DH3_3, [Surveys - Decent Homes 2].DH3_4, [Surveys - Decent Homes 2].DH3_5, [Surveys - Decent Homes 2].DH3_6, [Surveys - Decent Homes 2].DH4_1, " +
                    "[Surveys - Decent Homes 2].DH4_2, [Surveys - Decent Homes 2].DH4_3, [Surveys - Decent Homes 2].Updated, " +
                    "[Surveys - Decent Homes 2].DH1_1Cost, [Surveys - Decent Homes 2].DH1_2Cost, [Surveys - Decent Homes 2].DH1_3Cost, [Surveys - Decent Homes 2].DH1_4Cost, [Surveys - Decent Homes 2].DH1_5Cost, [Surveys - Decent Homes 2].DH1_6Cost, [Surveys - Decent Homes 2].DH1_7Cost, [Surveys - Decent Homes 2].DH1_8Cost, [Surveys - Decent Homes 2].DH1_9Cost, " +
                    "[Surveys - Decent Homes 2].DH2Key1Cost, [Surveys - Decent Homes 2].DH2Key2Cost, [Surveys - Decent Homes 2].DH2Key3Cost, [Surveys - Decent Homes 2].DH2Key4Cost, [Surveys - Decent Homes 2].DH2Key5Cost," +
                    "[Surveys - Decent Homes 2].DH2Key6Cost, [Surveys - Decent Homes 2].DH2Key7Cost, [Surveys - Decent Homes 2].DH2Key8Cost, [Surveys - Decent Homes 2].DH2Key9Cost, [Surveys - Decent Homes 2].DH2Key10Cost, [Surveys - Decent Homes 2].DH2Key11Cost, " +
                    "[Surveys - Decent Homes 2].DH2Other1Cost, [Surveys - Decent Homes 2].DH2Other2Cost, [Surveys - Decent Homes 2].DH2Other3Cost, " +
                    "[Surveys - Decent Homes 2].DH3_1Cost, [Surveys - Decent Homes 2].DH3_2Cost, [Surveys - Decent Homes 2].DH3_3Cost, [Surveys - Decent Homes 2].DH3_4Cost, [Surveys - Decent Homes 2].DH3_5Cost, [Surveys - Decent Homes 2].DH3_6Cost, " +
                    "[Surveys - Decent Homes 2].DH4_1Cost, [Surveys - Decent Homes 2].DH4_2Cost, [Surveys - Decent Homes 2].DH4_3Cost," +
                    "[Surveys - Decent Homes 2].DH1_1Completed, [Surveys - Decent Homes 2].DH1_2Completed, [Surveys - Decent Homes 2].DH1_3Completed, [Surveys - Decent Homes 2].DH1_4Completed, [Surveys - Decent Homes 2].DH1_5Completed, [Surveys - Decent Homes 2].DH1_6Completed, [Surveys - Decent Homes 2].DH1_7Completed, [Surveys - Decent Homes 2].DH1_8Completed, [Surveys - Decent Homes 2].DH1_9Completed, " +
                    "[Surveys - Decent Homes 2].DH2Key1Completed, [Surveys - Decent Homes 2].DH2Key2Completed, [Surveys - Decent Homes 2].DH2Key3Completed, [Surveys - Decent Homes 2].DH2Key4Completed, [Surveys - Decent Homes 2].DH2Key5Completed, " +
                    "[Surveys - Decent Homes 2].DH2Key6Completed, [Surveys - Decent Homes 2].DH2Key7Completed, [Surveys - Decent Homes 2].DH2Key8Completed, [Surveys - Decent Homes 2].DH2Key9Completed, [Surveys - Decent Homes 2].DH2Key10Completed, [Surveys - Decent Homes 2].DH2Key11Completed, " +
                    "[Surveys - Decent Homes 2].DH2Other1Completed, [Surveys - Decent Homes 2].DH2Other2Completed, [Surveys - Decent Homes 2].DH2Other3Completed, " +
                    "[Surveys - Decent Homes 2].DH3_1Completed, [Surveys - Decent Homes 2].DH3_2Completed, [Surveys - Decent Homes 2].DH3_3Completed, [Surveys - Decent Homes 2].DH3_4Completed, [Surveys - Decent Homes 2].DH3_5Completed, [Surveys - Decent Homes 2].DH3_6Completed, " +
                    "[Surveys - Decent Homes 2].DH4_1Completed, [Surveys - Decent Homes 2].DH4_2Completed, [Surveys - Decent Homes 2].DH4_3Completed, " +
                    "[Surveys - Decent Homes 2].DHCode, [Surveys - Decent Homes 2].SurveyorName " +
                    "FROM [Surveys - Properties] INNER JOIN [Surveys - Decent Homes 2] ON [Surveys - Properties].PropertyCode = [Surveys - Decent Homes 2].PropertyCode WHERE " + SelectionCriteria;
                // One row per Decent Homes record of each selected property. The answer columns
                // cover DH1 items 1 to 9, DH2 key items 1 to 11 and other items 1 to 3, each with
                // an Age and a Poor answer, DH3 items 1 to 6 and DH4 items 1 to 3. These are
                // followed by a Cost and a Completed column per item and then DHCode.
                CopyTableFromSQLToSDF(query, "lsSurveysDecentHomes", "surveys", CopyDecentHomes);

                // lsSurveysWHQS
                query = @"SELECT [Surveys - Properties].PropertyCode, [Surveys - WHQS].SurveyDate, " +
                    " [Surveys - WHQS].SurveyorName, [Surveys - WHQS].Comments, [Surveys - WHQS].CompliantOverride, [Surveys - WHQS].CompliantOverrideReason, " +
                    " [Surveys - WHQS].R1_1, [Surveys - WHQS].R1_2, [Surveys - WHQS].R1_3, [Surveys - WHQS].R1_4, [Surveys - WHQS].R1_5, " +
                    " [Surveys - WHQS].R1_6, [Surveys - WHQS].R1_7, [Surveys - WHQS].R1_8, [Surveys - WHQS].R1_9, [Surveys - WHQS].R1_10, " +
                    " [Surveys - WHQS].R2_1, [Surveys - WHQS].R2_2, [Surveys - WHQS].R2_3, [Surveys - WHQS].R2_4, [Surveys - WHQS].R2_5, " +
                    " [Surveys - WHQS].R2_6, [Surveys - WHQS].R2_7, [Surveys - WHQS].R2_7a, [Surveys - WHQS].R2_8, [Surveys - WHQS].R2_9, " +
                    " [Surveys - WHQS].R2_10, [Surveys - WHQS].R2_11, [Surveys - WHQS].R2_12, [Surveys - WHQS].R2_13, [Surveys - WHQS].R2_14, " +
                    " [Surveys - WHQS].R2_15, [Surveys - WHQS].R2_16, [Surveys - WHQS].R2_17, [Surveys - WHQS].R3_1, [Surveys - WHQS].R3_2, " +
                    " [Surveys - WHQS].R3_3, [Surveys - WHQS].R3_4, [Surveys - WHQS].R3_5, [Surveys - WHQS].R3_6, [Surveys - WHQS].R3_7, " +
                    " [Surveys - WHQS].R3_8, [Surveys - WHQS].R3_9, [Surveys - WHQS].R3_10, [Surveys - WHQS].R3_10a, [Surveys - WHQS].R4_1, " +
                    " [Surveys - WHQS].R4_2, [Surveys - WHQS].R4_3, [Surveys - WHQS].R4_4, [Surveys - WHQS].R4_5, [Surveys - WHQS].R4_6, " +
                    " [Surveys - WHQS].R4_7, [Surveys - WHQS].R4_8, [Surveys - WHQS].R4_9, [Surveys - WHQS].R4_10, [Surveys - WHQS].R4_11, " +
                    " [Surveys - WHQS].R5_1, [Surveys - WHQS].R6_1, [Surveys - WHQS].R6_2, [Surveys - WHQS].R6_3, [Surveys - WHQS].R6_4, " +
                    " [Surveys - WHQS].R6_5, [Surveys - WHQS].R6_6, [Surveys - WHQS].R6_7, [Surveys - WHQS].R6_8, [Surveys - WHQS].R7_1, " +
                    " [Surveys - WHQS].R7_2, [Surveys - WHQS].R7_3, [Surveys - WHQS].R7_4, [Surveys - WHQS].R7_5, [Surveys - WHQS].R7_6, " +
                    " [Surveys - WHQS].R7_7, [Surveys - WHQS].R7_8, [Surveys - WHQS].R7_9, [Surveys - WHQS].Updated, " +
                    " [Surveys - WHQS].R1_1Cost, [Surveys - WHQS].R1_2Cost, [Surveys - WHQS].R1_3Cost, [Surveys - WHQS].R1_4Cost, [Surveys - WHQS].R1_5Cost, [Surveys - WHQS].R1_6Cost, [Surveys - WHQS].R1_7Cost, [Surveys - WHQS].R1_8Cost, [Surveys - WHQS].R1_9Cost, [Surveys - WHQS].R1_10Cost, " +
                    " [Surveys - WHQS].R2_1Cost, [Surveys - WHQS].R2_2Cost, [Surveys - WHQS].R2_3Cost, [Surveys - WHQS].R2_4Cost, [Surveys - WHQS].R2_5Cost, [Surveys - WHQS].R2_6Cost, " +
                    " [Surveys - WHQS].R2_7Cost, [Surveys - WHQS].R2_7aCost, [Surveys - WHQS].R2_8Cost, [Surveys - WHQS].R2_9Cost, [Surveys - WHQS].R2_10Cost, [Surveys - WHQS].R2_11Cost, [Surveys - WHQS].R2_12Cost, " +
                    " [Surveys - WHQS].R2_13Cost, [Surveys - WHQS].R2_14Cost, [Surveys - WHQS].R2_15Cost, [Surveys - WHQS].R2_16Cost, [Surveys - WHQS].R2_17Cost, [Surveys - WHQS].R3_1Cost, " +
                    " [Surveys - WHQS].R3_2Cost, [Surveys - WHQS].R3_3Cost, [Surveys - WHQS].R3_4Cost, [Surveys - WHQS].R3_5Cost, [Surveys - WHQS].R3_6Cost, [Surveys - WHQS].R3_7Cost, " +
                    " [Surveys - WHQS].R3_8Cost, [Surveys - WHQS].R3_9Cost, [Surveys - WHQS].R3_10Cost, [Surveys - WHQS].R3_10aCost, [Surveys - WHQS].R4_1Cost, [Surveys - WHQS].R4_2Cost, " +
                    " [Surveys - WHQS].R4_3Cost, [Surveys - WHQS].R4_4Cost, [Surveys - WHQS].R4_5Cost, [Surveys - WHQS].R4_6Cost, [Surveys - WHQS].R4_7Cost, [Surveys - WHQS].R4_8Cost, " +
                    " [Surveys - WHQS].R4_9Cost, [Surveys - WHQS].R4_10Cost, [Surveys - WHQS].R4_11Cost, [Surveys - WHQS].R5_1Cost, [Surveys - WHQS].R6_1Cost, [Surveys - WHQS].R6_2Cost, " +
                    " [Surveys - WHQS].R6_3Cost, [Surveys - WHQS].R6_4Cost, [Surveys - WHQS].R6_5Cost, [Surveys - WHQS].R6_6Cost, [Surveys - WHQS].R6_7Cost, [Surveys - WHQS].R6_8Cost, " +
                    " [Surveys - WHQS].R7_1Cost, [Surveys - WHQS].R7_2Cost, [Surveys - WHQS].R7_3Cost, [Surveys - WHQS].R7_4Cost, [Surveys - WHQS].R7_5Cost, [Surveys - WHQS].R7_6Cost, " +
                    " [Surveys - WHQS].R7_7Cost, [Surveys - WHQS].R7_8Cost, [Surveys - WHQS].R7_9Cost, [Surveys - WHQS].WHQSCode, [Surveys - WHQS].SurveyorName, " +
                     " [Surveys - WHQS].R1_1Class, [Surveys - WHQS].R1_2Class, [Surveys - WHQS].R1_3Class, [Surveys - WHQS].R1_4Class, [Surveys - WHQS].R1_5Class, [Surveys - WHQS].R1_6Class, [Surveys - WHQS].R1_7Class, [Surveys - WHQS].R1_8Class, [Surveys - WHQS].R1_9Class, [Surveys - WHQS].R1_10Class, " +
                    " [Surveys - WHQS].R2_1Class, [Surveys - WHQS].R2_2Class, [Surveys - WHQS].R2_3Class, [Surveys - WHQS].R2_4Class, [Surveys - WHQS].R2_5Class, [Surveys - WHQS].R2_6Class, " +
                    " [Surveys - WHQS].R2_7Class, [Surveys - WHQS].R2_7aClass, [Surveys - WHQS].R2_8Class, [Surveys - WHQS].R2_9Class, [Surveys - WHQS].R2_10Class, [Surveys - WHQS].R2_11Class, [Surveys - WHQS].R2_12Class, " +
                    " [Surveys - WHQS].R2_13Class, [Surveys - WHQS].R2_14Class, [Surveys - WHQS].R2_15Class, [Surveys - WHQS].R2_16Class, [Surveys - WHQS].R2_17Class, [Surveys - WHQS].R3_1Class, " +
                    " [Surveys - WHQS].R3_2Class, [Surveys - WHQS].R3_3Class, [Surveys - WHQS].R3_4Class, [Surveys - WHQS].R3_5Class, [Surveys - WHQS].R3_6Class, [Surveys - WHQS].R3_7Class, " +
                    " [Surveys - WHQS].R3_8Class, [Surveys - WHQS].R3_9Class, [Surveys - WHQS].R3_10Class, [Surveys - WHQS].R3_10aClass, [Surveys - WHQS].R4_1Class, [Surveys - WHQS].R4_2Class, " +
                    " [Surveys - WHQS].R4_3Class, [Surveys - WHQS].R4_4Class, [Surveys - WHQS].R4_5Class, [Surveys - WHQS].R4_6Class, [Surveys - WHQS].R4_7Class, [Surveys - WHQS].R4_8Class, " +
                    " [Surveys - WHQS].R4_9Class, [Surveys - WHQS].R4_10Class, [Surveys - WHQS].R4_11Class, [Surveys - WHQS].R5_1Class, [Surveys - WHQS].R6_1Class, [Surveys - WHQS].R6_2Class, " +
                    " [Surveys - WHQS].R6_3Class, [Surveys - WHQS].R6_4Class, [Surveys - WHQS].R6_5Class, [Surveys - WHQS].R6_6Class, [Surveys - WHQS].R6_7Class, [Surveys - WHQS].R6_8Class, " +
                    " [Surveys - WHQS].R7_1Class, [Surveys - WHQS].R7_2Class, [Surveys - WHQS].R7_3Class, [Surveys - WHQS].R7_4Class, [Surveys - WHQS].R7_5Class, [Surveys - WHQS].R7_6Class, " +
                    " [Surveys - WHQS].R7_7Class, [Surveys - WHQS].R7_8Class, [Surveys - WHQS].R7_9Class " +
                    "FROM [Surveys - Properties] INNER JOIN [Surveys - WHQS] ON [Surveys - Properties].PropertyCode = [Surveys - WHQS].PropertyCode WHERE " + SelectionCriteria;
                // Same pattern for WHQS, with an answer, a Cost and a Class column for items R1_1
                // to R7_9, including the extra items R2_7a and R3_10a, plus WHQSCode. The verbatim
                // @ prefix applies only to the first literal in the concatenation. The setting
                // passed as the fourth argument is CopyDecentHomes.
                CopyTableFromSQLToSDF(query, "lsSurveysWHQS", "surveys", CopyDecentHomes);

                query = "SELECT [Surveys - Properties].PropertyCode, [Surveys - Specialist Surveys].SpecialistCode, [Surveys - Specialist Surveys].Problem, " +
                    "       [Surveys - Specialist Surveys].Specialist, [Surveys - Specialist Surveys].Description, [Surveys - Specialist Surveys].[Updated], [Surveys - Specialist Surveys].[SurveyorName], [Surveys - Specialist Surveys].[SurveyDate] " +
                    "       FROM [Surveys - Properties] INNER JOIN [Surveys - Specialist Surveys] ON [Surveys - Properties].PropertyCode = [Surveys - Specialist Surveys].PropertyCode WHERE " + SelectionCriteria;
                // One row per specialist-survey record. The bracketed Updated, SurveyorName and
                // SurveyDate columns are qualified with the specialist table, so they come from
                // the survey record, not the property.
                CopyTableFromSQLToSDF(query, "lsSurveysSpecialist", "surveys", CopySpecialistSurveys);

                query = "SELECT [Surveys - Properties].PropertyCode, [Surveys - HHSRS].SurveyorName, [Surveys - HHSRS].SurveyDate, [Surveys - HHSRS].DwellingType, [Surveys - HHSRS].Occupancy, [Surveys - HHSRS].Comments, [Surveys - HHSRS].CompliantOverride, [Surveys - HHSRS].CompliantOverrideReason, " +
                    "[Surveys - HHSRS].R1_1Risk, [Surveys - HHSRS].R1_2Risk, [Surveys - HHSRS].R1_3Risk, [Surveys - HHSRS].R1_4Risk, [Surveys - HHSRS].R1_5Risk, [Surveys - HHSRS].R1_6Risk, " +
                    "[Surveys - HHSRS].R1_7Risk, [Surveys - HHSRS].R1_8Risk, [Surveys - HHSRS].R1_9Risk, [Surveys - HHSRS].R1_10Risk,  [Surveys - HHSRS].R2_1Risk, " +
                    "[Surveys - HHSRS].R2_2Risk, [Surveys - HHSRS].R2_3Risk, [Surveys - HHSRS].R2_4Risk, [Surveys - HHSRS].R3_1Risk, [Surveys - HHSRS].R3_2Risk, [Surveys - HHSRS].R3_3Risk, " +
                    "[Surveys - HHSRS].R3_4Risk, [Surveys - HHSRS].R4_1Risk, [Surveys - HHSRS].R4_2Risk, [Surveys - HHSRS].R4_3Risk, [Surveys - HHSRS].R4_4Risk, [Surveys - HHSRS].R4_5Risk, " +
                    "[Surveys - HHSRS].R4_6Risk, [Surveys - HHSRS].R4_7Risk, [Surveys - HHSRS].R4_8Risk, [Surveys - HHSRS].R4_9Risk, [Surveys - HHSRS].R4_10Risk, [Surveys - HHSRS].R4_11Risk, " +
                    "[Surveys - HHSRS].[R1_1Cost],[Surveys - HHSRS].[R1_2Cost],[Surveys - HHSRS].[R1_3Cost],[Surveys - HHSRS].[R1_4Cost],[Surveys - HHSRS].[R1_5Cost],[Surveys - HHSRS].[R1_6Cost],[Surveys - HHSRS].[R1_7Cost],[Surveys - HHSRS].[R1_8Cost],[Surveys - HHSRS].[R1_9Cost],[Surveys - HHSRS].[R1_10Cost],[Surveys - HHSRS].[R2_1Cost],[Surveys - HHSRS].[R2_2Cost],[Surveys - HHSRS].[R2_3Cost],[Surveys - HHSRS].[R2_4Cost]," +
                    "[Surveys - HHSRS].[R3_1Cost],[Surveys - HHSRS].[R3_2Cost],[Surveys - HHSRS].[R3_3Cost],[Surveys - HHSRS].[R3_4Cost],[Surveys - HHSRS].[R4_1Cost],[Surveys - HHSRS].[R4_2Cost],[Surveys - HHSRS].[R4_3Cost],[Surveys - HHSRS].[R4_4Cost],[Surveys - HHSRS].[R4_5Cost],[Surveys - HHSRS].[R4_6Cost],[Surveys - HHSRS].[R4_7Cost],[Surveys - HHSRS].[R4_8Cost],[Surveys - HHSRS].[R4_9Cost],[Surveys - HHSRS].[R4_10Cost],[Surveys - HHSRS].[R4_11Cost]," +
                    "[Surveys - HHSRS].Updated, [Surveys - HHSRS].SurveyorName, [Surveys - HHSRS].HHSRSCode " +
                    "FROM [Surveys - Properties] INNER JOIN [Surveys - HHSRS] ON [Surveys - Properties].PropertyCode = [Surveys - HHSRS].PropertyCode WHERE " + SelectionCriteria;
                    // Risk and Cost columns for items R1_1 to R1_10, R2_1 to R2_4, R3_1 to R3_4
                    // and R4_1 to R4_11, plus HHSRSCode. The copy is passed the CopyHhsrs setting.
                    CopyTableFromSQLToSDF(query, "lsSurveysHHSRS", "surveys", CopyHhsrs);

                #endregion

                // These steps run after the survey tables and before the fire tables, each given
                // its own copy setting. Their work is done by other members of this partial class.
                CopyAsbestosFromSQLToSDF(CopyAsbestos);
                CopyPhotographsFromSQLToSDF(CopyPhotographs);
                CopyMaintenanceFromSqlToSDF(CopyPlannedMaintenance);
                // These two calls take no arguments, so unlike the calls above they receive no
                // copy setting from this method and run on every export that gets this far.
                CreateSignatureTableStructureInSDF();
                CreateTemplateFlagsInSDF();

                #region Copy fire

                // The fire lookups are copied whole with select *, each with the CopyFire setting.
                // Qualifying the calls with this. calls the same method as the unqualified calls
                // elsewhere.
                this.CopyTableFromSQLToSDF("select * from [Lookup - Fire - Types]", "LookupFireTypes", "surveys", this.CopyFire);
                this.CopyTableFromSQLToSDF("select * from [Lookup - Fire Descriptions]", "LookupFireDescriptions", "surveys", this.CopyFire);
                // Summary, training and assessment rows are joined to [Surveys - Properties] only
                // so that SelectionCriteria can filter them. Selecting [table].* keeps only the
                // fire table's own columns in the result.
                this.CopyTableFromSQLToSDF("select [Surveys - Fire - Summary2].*  " +
                    "from [Surveys - Properties] INNER JOIN [Surveys - Fire - Summary2] " +
                    "ON [Surveys - Properties].PropertyCode = [Surveys - Fire - Summary2].PropertyCode " +
                    " WHERE " + SelectionCriteria, "SurveysFireSummaryA", "surveys", this.CopyFire);
                this.CopyTableFromSQLToSDF("select [Surveys - Fire - Training].*  " +
                    "from [Surveys - Properties] INNER JOIN [Surveys - Fire - Training] " +
                    "ON [Surveys - Properties].PropertyCode = [Surveys - Fire - Training].PropertyCode " +
                    " WHERE " + SelectionCriteria, "SurveysFireTraining", "surveys", this.CopyFire);
                this.CopyTableFromSQLToSDF("select [Surveys - Fire - Assessments].*  " +
                    "from [Surveys - Properties] INNER JOIN [Surveys - Fire - Assessments] " +
                    "ON [Surveys - Properties].PropertyCode = [Surveys - Fire - Assessments].PropertyCode " +
                    " WHERE " + SelectionCriteria, "SurveysFireAssessments", "surveys", this.CopyFire);
                // Hazards are reached through their assessment: Properties join Assessments on
                // PropertyCode, and Assessments join Hazards on FireAssessmentCode. PropertyCode
                // is selected explicitly ahead of the hazard columns, and a hazard appears once
                // per matching assessment row.
                this.CopyTableFromSQLToSDF("select [Surveys - Properties].PropertyCode, [Surveys - Fire - Hazards].*  " +
                    "from [Surveys - Properties] INNER JOIN [Surveys - Fire - Assessments] " +
                    "ON [Surveys - Properties].PropertyCode = [Surveys - Fire - Assessments].PropertyCode " +
                    "INNER JOIN [Surveys - Fire - Hazards] " +
                    "ON [Surveys - Fire - Assessments].FireAssessmentCode = [Surveys - Fire - Hazards].FireAssessmentCode " +
                    " WHERE " + SelectionCriteria, "SurveysFireHazards", "surveys", this.CopyFire);
                // Risk protectors use the same two-step join through the assessment as the
                // hazards, with PropertyCode placed first.
                this.CopyTableFromSQLToSDF("select [Surveys - Properties].PropertyCode, [Surveys - Fire - Risk Protectors].*  " +
                    "from [Surveys - Properties] INNER JOIN [Surveys - Fire - Assessments] " +
                    "ON [Surveys - Properties].PropertyCode = [Surveys - Fire - Assessments].PropertyCode " +
                    "INNER JOIN [Surveys - Fire - Risk Protectors] " +
                    "ON [Surveys - Fire - Assessments].FireAssessmentCode = [Surveys - Fire - Risk Protectors].FireAssessmentCode " +
                    " WHERE " + SelectionCriteria, "SurveysFireRiskProtectors", "surveys", this.CopyFire);

                #endregion

                // Runs before the combined RdSAP query below and is passed the same CopyRdSAP
                // setting.
                CopyRdSAP2009_991FromSQLToSDF(CopyRdSAP);

                #region Copy rdsap

                // Joins the three 991 RdSAP tables and [Surveys - Properties] on PropertyCode with
                // inner joins, so a property is exported only if it has a row in all three and
                // passes SelectionCriteria. PropertyCode, SurveyDate, SurveyorName,
                // ConsultantName, CloneType, Updated and Comments also exist in [Surveys -
                // Properties], so they are qualified with the 991 table that supplies them to
                // avoid ambiguity. ExposedFloorType is renamed FirstFloorType, and the verbatim
                // string keeps its line breaks.
                query = @"SELECT [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
      ,[991 RdSAP2009-P_Data_RDSAP_991_1].[EnergyCode]
      ,[AgeBandExtension]
      ,[AgeBandMain]
      ,[AgeBandRoof]
      ,[BasementFloorArea]
      ,[BasementFloorHeight]
      ,[BasementFloorPerimeter]
      ,[BasementPresent]
      ,[BlockCorridorType]
      ,[BlockFloorLevel]
      ,[BlockFloorType]
      ,[BlockNoOfStoreys]
      ,[BlockWallLength]
      ,[BoilerEfficiency]
      ,[BoilerManufacturer]
      ,[BoilerModel]
      ,[BoilerSelect]
      ,[BoilerVersion]
      ,[CO2emissions]
      ,[Competency]
      ,[ConservatoryArea]
      ,[ConservatoryDoubleGlazed]
      ,[ConservatoryHeight]
      ,[ConservatoryPerimeter]
      ,[ConservatoryPresent]
      ,[991 RdSAP2009-P_Data_RDSAP_991_3].[ConsultantName]
      ,[CylinderInsulationThickness]
      ,[CylinderInsulationType]
      ,[CylinderSize]
      ,[CylinderStatPresent]
      ,[DERrating]
      ,[DERvalue]
      ,[DimensionType]
      ,[DoubleGlazingInstalledMain]
      ,[DoubleGlazingPercentageMain]
      ,[DoubleGlazingInstalledExtension]
      ,[DoubleGlazingPercentageExtension]
      ,[DwellingType1]
      ,[DwellingType2]
      ,[EIband]
      ,[EIrating]
      ,[EIvalue]
      ,[EnergyCost]
      ,[FirstFloorArea]
      ,[FirstFloorAreaExtension]
      ,[FirstFloorHeight]
      ,[FirstFloorHeightExtension]
      ,[GroundFloorArea]
      ,[GroundFloorAreaExtension]
      ,[GroundFloorHeight]
      ,[GroundFloorHeightExtension]
      ,[GroundFloorPerimeter]
      ,[GroundFloorPerimeterExtension]
      ,[ImmersionType]
      ,[LELpercentage]
      ,[MainsGasAvailable]
      ,[NoOfOpenChimneys]
      ,[NoOfRooms]
      ,[NoOfStoreys]
      ,[NoOfStoreysExtension]
      ,[PrimaryEnergy]
      ,[PrimaryEnergyM2]
      ,[PrimaryHeatingControlType]
      ,[PrimaryHeatingEmitterType]
      ,[PrimaryHeatingType1]
      ,[PrimaryHeatingType2]
      ,[PrimaryHeatingType3]
      ,[PrimaryHeatingType4]
      ,[PVpercentage]
      ,[PVpresent]
      ,[Region]
      ,[RoofConstructionExtension]
      ,[RoofConstructionMain]
      ,[RoofFloorArea]
      ,[RoofInsulationThicknessExtension]
      ,[RoofInsulationThicknessMain]
      ,[RoofInsulationTypeExtension]
      ,[RoofInsulationTypeMain]
      ,[SAPband]
      ,[SAPrating]
      ,[SAPsystem]
      ,[SAPvalue]
      ,[SAPversion]
      ,[SecondaryHeatingType1]
      ,[SecondaryHeatingType2]
      ,[SecondFloorArea]
      ,[SecondFloorAreaExtension]
      ,[SecondFloorHeight]
      ,[SecondFloorHeightExtension]
      ,[SolarHeatingPresent]
      ,[991 RdSAP2009-P_Data_RDSAP_991_1].[SurveyDate]
      ,[991 RdSAP2009-P_Data_RDSAP_991_3].[SurveyorName]
      ,[Telephone]
      ,[TERrating]
      ,[TERvalue]
      ,[ThirdFloorArea]
      ,[ThirdFloorAreaExtension]
      ,[ThirdFloorHeight]
      ,[ThirdFloorHeightExtension]
      ,[VentilationType]
      ,[WallAreaAlt]
      ,[WallConstructionAlt]
      ,[WallConstructionExtension]
      ,[WallConstructionMain]
      ,[WallInsulationAlt]
      ,[WallInsulationExtension]
      ,[WallInsulationMain]
      ,[WaterHeatingType]
      ,[WindowAreaMain]
      ,[WindowAreaExtension]
      ,[NoOfOpenFlues]
      ,[NoOfGasFires]
      ,[SolarHeatingCylinderSize]
      ,[BoilerDatabaseVersion]
      ,[BoilerDatabaseDate]
      ,[BoilerCode]
      ,[AutoFanAssisted]
      ,[NoOfWarmAir]
      ,[991 RdSAP2009-P_Data_RDSAP_991_3].[Updated]
      ,[CHPFuel]
      ,[CommunityHeatingKnown]
      ,[MainsDistributionType]
      ,[CHPFraction]
      ,[CHPElectricalEfficiency]
      ,[CHPHeatEfficiency]
      ,[FlueType]
      ,[FanAssistedPresent]
      ,[MeterType]
      ,[NoOfHeatedRooms]
      ,[FirstFloorPerimeter]
      ,[SecondFloorPerimeter]
      ,[ThirdFloorPerimeter]
      ,[FirstFloorPerimeterExtension]
      ,[SecondFloorPerimeterExtension]
      ,[ThirdFloorPerimeterExtension]
      ,[PrimaryHeatingGroup]
      ,[CondensingBoiler]
      ,[AgeBandExtension2]
      ,[NoOfStoreysExtension2]
      ,[WallConstructionExtension2]
      ,[WallInsulationExtension2]
      ,[RoofConstructionExtension2]
      ,[RoofInsulationTypeExtension2]
      ,[RoofInsulationThicknessExtension2]
      ,[WindowAreaExtension2]
      ,[DoubleGlazingPercentageExtension2]
      ,[DoubleGlazingInstalledExtension2]
      ,[WindowLocation1]
      ,[WindowLocation2]
      ,[WindowLocation3]
      ,[WindowLocation4]
      ,[WindowLocation5]
      ,[WindowLocation6]
      ,[WindowLocation7]
      ,[WindowLocation8]
      ,[WindowLocation9]
      ,[WindowLocation10]
      ,[WindowLocation11]
      ,[WindowLocation12]
      ,[WindowType1]
      ,[WindowType2]
      ,[WindowType3]
      ,[WindowType4]
      ,[WindowType5]
      ,[WindowType6]
      ,[WindowType7]
      ,[WindowType8]
      ,[WindowType9]
      ,[WindowType10]
      ,[WindowType11]
      ,[WindowType12]
      ,[WindowArea1]
      ,[WindowArea2]
      ,[WindowArea3]
      ,[WindowArea4]
      ,[WindowArea5]
      ,[WindowArea6]
      ,[WindowArea7]
      ,[WindowArea8]
      ,[WindowArea9]
      ,[WindowArea10]
      ,[WindowArea11]
      ,[WindowArea12]
      ,[FourthFloorArea]
      ,[FifthFloorArea]
      ,[SixthFloorArea]
      ,[SeventhFloorArea]
      ,[FourthFloorHeight]
      ,[FifthFloorHeight]
      ,[SixthFloorHeight]
      ,[SeventhFloorHeight]
      ,[FourthFloorPerimeter]
      ,[FifthFloorPerimeter]
      ,[SixthFloorPerimeter]
      ,[SeventhFloorPerimeter]
      ,[FourthFloorAreaExtension]
      ,[FifthFloorAreaExtension]
      ,[SixthFloorAreaExtension]
      ,[SeventhFloorAreaExtension]
      ,[FourthFloorHeightExtension]
      ,[FifthFloorHeightExtension]
      ,[SixthFloorHeightExtension]
      ,[SeventhFloorHeightExtension]
      ,[FourthFloorPerimeterExtension]
      ,[FifthFloorPerimeterExtension]
      ,[SixthFloorPerimeterExtension]
      ,[SeventhFloorPerimeterExtension]
      ,[GroundFloorAreaExtension2]
      ,[FirstFloorAreaExtension2]
      ,[SecondFloorAreaExtension2]
      ,[ThirdFloorAreaExtension2]
      ,[FourthFloorAreaExtension2]
      ,[FifthFloorAreaExtension2]
      ,[SixthFloorAreaExtension2]
      ,[SeventhFloorAreaExtension2]
      ,[GroundFloorHeightExtension2]
      ,[FirstFloorHeightExtension2]
      ,[SecondFloorHeightExtension2]
      ,[ThirdFloorHeightExtension2]
      ,[FourthFloorHeightExtension2]
      ,[FifthFloorHeightExtension2]
      ,[SixthFloorHeightExtension2]
      ,[SeventhFloorHeightExtension2]
      ,[GroundFloorPerimeterExtension2]
      ,[FirstFloorPerimeterExtension2]
      ,[SecondFloorPerimeterExtension2]
      ,[ThirdFloorPerimeterExtension2]
      ,[FourthFloorPerimeterExtension2]
      ,[FifthFloorPerimeterExtension2]
      ,[SixthFloorPerimeterExtension2]
      ,[SeventhFloorPerimeterExtension2]
      ,[DoubleGlazingAreaMain]
      ,[SingleGlazingAreaMain]
      ,[DoubleGlazingAreaExtension]
      ,[SingleGlazingAreaExtension]
      ,[_StoreType]
      ,[_MainType]
      ,[_AutoCombi]
      ,[_StorageCombi]
      ,[_Combi]
      ,[_FlueType]
      ,[_FanAssisted]
      ,[_StoreVolume]
      ,[_StoreInsulationType]
      ,[_StoreInsulationThickness]
      ,[_LastYearOfManufacture]
      ,[Rooflight1]
      ,[Rooflight2]
      ,[Rooflight3]
      ,[Rooflight4]
      ,[Rooflight5]
      ,[Rooflight6]
      ,[Rooflight7]
      ,[Rooflight8]
      ,[Rooflight9]
      ,[Rooflight10]
      ,[Rooflight11]
      ,[Rooflight12]
      ,[AgeBandRoofExtension]
      ,[AgeBandRoofExtension2]
      ,[RoofFloorAreaExtension]
      ,[RoofFloorAreaExtension2]
      ,[HeatingCodePrimary]
      ,[FuelCodePrimary]
      ,[HeatingCodeControls]
      ,[HeatingCodeSecondary]
      ,[FuelCodeSecondary]
      ,[HeatingCodeWater]
      ,[FuelCodeWater]
      ,[WaterHeatingFuel]
      ,[TransactionType]
      ,[ConservatoryType]
      ,[TerrainType]
      ,[WTPresent]
      ,[BasementFloorInsulation]
      ,[GroundFloorConstruction]
      ,[GroundFloorInsulation]
      ,[GroundFloorConstructionExtension]
      ,[GroundFloorInsulationExtension]
      ,[GroundFloorConstructionExtension2]
      ,[GroundFloorInsulationExtension2]
      ,[RoomsInRoofInsulationTypeMain]
      ,[RoomsInRoofInsulationThicknessMain]
      ,[RoomsInRoofInsulationTypeExtension]
      ,[RoomsInRoofInsulationThicknessExtension]
      ,[RoomsInRoofInsulationTypeExtension2]
      ,[RoomsInRoofInsulationThicknessExtension2]
      ,[DoubleGlazingTypeMain]
      ,[DoubleGlazingMultipleMain]
      ,[RoofAccessMain]
      ,[RoofAccessExtension]
      ,[RoofAccessExtension2]
      ,[RoofInsulationExtraMain]
      ,[RoofInsulationExtraExtension]
      ,[RoofInsulationExtraExtension2]
      ,[WelshEPC]
      ,[ScotlandCR]
      ,[ScotlandER]
      ,[PrimaryHeatingType2RDSAP]
      ,[WaterHeatingTypeRDSAP]
      ,[WallInsulationEvidenceMain]
      ,[WallInsulationEvidenceExtension]
      ,[WallInsulationEvidenceExtension2]
      ,[WallInsulationEvidenceAlt]
      ,[BasementFloorInsulationEvidence]
      ,[GroundFloorInsulationEvidence]
      ,[GroundFloorInsulationEvidenceExtension]
      ,[GroundFloorInsulationEvidenceExtension2]
      ,[RoofInsulationEvidenceMain]
      ,[RoofInsulationEvidenceExtension]
      ,[RoofInsulationEvidenceExtension2]
      ,[RoomsInRoofInsulationEvidenceMain]
      ,[RoomsInRoofInsulationEvidenceExtension]
      ,[RoomsInRoofInsulationEvidenceExtension2]
      ,[SAPValueOld]
      ,[EIValueOld]
      ,[EDVersion]
      ,[EDDate]
      ,[RPD]
      ,[Addenda1]
      ,[Addenda2]
      ,[Addenda3]
      ,[Addenda4]
      ,[Addenda5]
      ,[Addenda6]
      ,[Addenda7]
      ,[Addenda8]
      ,[Addenda9]
      ,[Addenda10]
      ,[_BoilerECase]
      ,[_BoilerEWater]
      ,[RHISpaceHeating]
      ,[RHIWaterHeating]
      ,[ElectricImmersionOffPeak]
      ,[Region2]
      ,[AgeBandExtension3]
      ,[AgeBandExtension4]
      ,[AgeBandRoofExtension3]
      ,[AgeBandRoofExtension4]
      ,[NoOfStoreysExtension3]
      ,[NoOfStoreysExtension4]
      ,[FixedAirConditioningPresent]
      ,[NoOfLights]
      ,[NoOfLEL]
      ,[PVKnown]
      ,[PVPower]
      ,[PVOrientation]
      ,[PVAngle]
      ,[PVShading]
      ,[WallConstructionExtension3]
      ,[WallInsulationExtension3]
      ,[WallInsulationEvidenceExtension3]
      ,[WallConstructionExtension4]
      ,[WallInsulationExtension4]
      ,[WallInsulationEvidenceExtension4]
      ,[GroundFloorConstructionExtension3]
      ,[GroundFloorInsulationExtension3]
      ,[GroundFloorInsulationEvidenceExtension3]
      ,[GroundFloorConstructionExtension4]
      ,[GroundFloorInsulationExtension4]
      ,[GroundFloorInsulationEvidenceExtension4]
      ,[RoofConstructionExtension3]
      ,[RoofAccessExtension3]
      ,[RoofInsulationTypeExtension3]
      ,[RoofInsulationThicknessExtension3]
      ,[RoofInsulationExtraExtension3]
      ,[RoofInsulationEvidenceExtension3]
      ,[RoofConstructionExtension4]
      ,[RoofAccessExtension4]
      ,[RoofInsulationTypeExtension4]
      ,[RoofInsulationThicknessExtension4]
      ,[RoofInsulationExtraExtension4]
      ,[RoofInsulationEvidenceExtension4]
      ,[RoomsInRoofInsulationTypeExtension3]
      ,[RoomsInRoofInsulationThicknessExtension3]
      ,[RoomsInRoofInsulationEvidenceExtension3]
      ,[RoomsInRoofInsulationTypeExtension4]
      ,[RoomsInRoofInsulationThicknessExtension4]
      ,[RoomsInRoofInsulationEvidenceExtension4]
      ,[GroundFloorAreaExtension3]
      ,[FirstFloorAreaExtension3]
      ,[SecondFloorAreaExtension3]
      ,[ThirdFloorAreaExtension3]
      ,[FourthFloorAreaExtension3]
      ,[FifthFloorAreaExtension3]
      ,[SixthFloorAreaExtension3]
      ,[SeventhFloorAreaExtension3]
      ,[GroundFloorHeightExtension3]
      ,[FirstFloorHeightExtension3]
      ,[SecondFloorHeightExtension3]
      ,[ThirdFloorHeightExtension3]
      ,[FourthFloorHeightExtension3]
      ,[FifthFloorHeightExtension3]
      ,[SixthFloorHeightExtension3]
      ,[SeventhFloorHeightExtension3]
      ,[GroundFloorPerimeterExtension3]
      ,[FirstFloorPerimeterExtension3]
      ,[SecondFloorPerimeterExtension3]
      ,[ThirdFloorPerimeterExtension3]
      ,[FourthFloorPerimeterExtension3]
      ,[FifthFloorPerimeterExtension3]
      ,[SixthFloorPerimeterExtension3]
      ,[SeventhFloorPerimeterExtension3]
      ,[RoofFloorAreaExtension3]
      ,[GroundFloorAreaExtension4]
      ,[FirstFloorAreaExtension4]
      ,[SecondFloorAreaExtension4]
      ,[ThirdFloorAreaExtension4]
      ,[FourthFloorAreaExtension4]
      ,[FifthFloorAreaExtension4]
      ,[SixthFloorAreaExtension4]
      ,[SeventhFloorAreaExtension4]
      ,[GroundFloorHeightExtension4]
      ,[FirstFloorHeightExtension4]
      ,[SecondFloorHeightExtension4]
      ,[ThirdFloorHeightExtension4]
      ,[FourthFloorHeightExtension4]
      ,[FifthFloorHeightExtension4]
      ,[SixthFloorHeightExtension4]
      ,[SeventhFloorHeightExtension4]
      ,[GroundFloorPerimeterExtension4]
      ,[FirstFloorPerimeterExtension4]
      ,[SecondFloorPerimeterExtension4]
      ,[ThirdFloorPerimeterExtension4]
      ,[FourthFloorPerimeterExtension4]
      ,[FifthFloorPerimeterExtension4]
      ,[SixthFloorPerimeterExtension4]
      ,[SeventhFloorPerimeterExtension4]
      ,[RoofFloorAreaExtension4]
      ,[PrimaryHeatingType1_2]
      ,[PrimaryHeatingType2_2]
      ,[BoilerSelect_2]
      ,[BoilerManufacturer_2]
      ,[BoilerModel_2]
      ,[BoilerVersion_2]
      ,[PrimaryHeatingType3_2]
      ,[PrimaryHeatingType4_2]
      ,[PrimaryHeatingControlType_2]
      ,[PrimaryHeatingEmitterType_2]
      ,[FanAssistedPresent_2]
      ,[FlueType_2]
      ,[HeatingCodePrimary_2]
      ,[FuelCodePrimary_2]
      ,[HeatingCodeControls_2]
      ,[BoilerCode_2]
      ,[BoilerEfficiency_2]
      ,[PrimaryHeatingGroup_2]
      ,[AutoFanAssisted_2]
      ,[NoOfWarmAir_2]
      ,[CondensingBoiler_2]
      ,[_StoreType_2]
      ,[_StoreVolume_2]
      ,[_StoreInsulationType_2]
      ,[_StoreInsulationThickness_2]
      ,[_LastYearOfManufacture_2]
      ,[_MainType_2]
      ,[_AutoCombi_2]
      ,[_StorageCombi_2]
      ,[_Combi_2]
      ,[_FlueType_2]
      ,[_FanAssisted_2]
      ,[_BoilerECase_2]
      ,[_BoilerEWater_2]
      ,[BoilerFraction_2]
      ,[BoilerDHWOnly_2]
      ,[HeatingSeparate]
      ,[GroundFloorType]
      ,[GroundFloorTypeExtension]
      ,[GroundFloorTypeExtension2]
      ,[GroundFloorTypeExtension3]
      ,[GroundFloorTypeExtension4]
      ,[DHWOnlySource]
      ,[DHWOnlyFuel]
      ,[DHWOnlyHeatEfficiency]
      ,[DHWOnlyFraction]
      ,[DHWOnlyElectricalEfficiency]
      ,[DHWOnlyHeatingCode]
      ,[DHWOnlyFuelCode]
      ,[DHWOnlyCharging]
      ,[DHWOnlyMainsDistributionType]
      ,[RoomsInRoofWallInsulationThicknessMain]
      ,[RoomsInRoofWallInsulationThicknessExtension]
      ,[RoomsInRoofWallInsulationThicknessExtension2]
      ,[RoomsInRoofWallInsulationThicknessExtension3]
      ,[RoomsInRoofWallInsulationThicknessExtension4]
      ,[_ServiceProvision]
      ,[_HWVessel]
      ,[_ServiceProvision_2]
      ,[_HWVessel_2]
      ,[CO2EmissionsM2]
      ,[ElectricImmersionSeparateCylinder]
      ,[DwellingType3]
      ,[ExposedFloorType] as [FirstFloorType] 
      ,[991 RdSAP2009-P_Data_RDSAP_991_3].[CloneType]
      ,[991 RdSAP2009-P_Data_RDSAP_991_3].[Comments]
      
from [991 RdSAP2009-P_Data_RDSAP_991_1]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_2]
    on [991 RdSAP2009-P_Data_RDSAP_991_2].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_3]
    on [991 RdSAP2009-P_Data_RDSAP_991_3].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
    inner join [Surveys - Properties] ON [Surveys - Properties].PropertyCode = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
                    where " + SelectionCriteria;

                // Unlike the earlier copies, this one passes lsEPC, the base name of the lsEPC.sdf
                // file opened next, and writes table P_Data_RDSAP with the CopyRdSAP setting.
                CopyTableFromSQLToSDF(query, "P_Data_RDSAP", "lsEPC", CopyRdSAP);

                // A second connection, to lsEPC.sdf, because sa only reaches surveys.sdf. It is
                // created after the copy, so the table it alters already exists.
                var sdf = new SQLCeServer("Data Source=" + Path.Combine(LocalPath, "lsEPC.sdf"));

                // Adds three nvarchar(100) columns that the server query does not select. This
                // must follow the copy, because ALTER TABLE needs P_Data_RDSAP to exist.
                sdf.Execute("alter table [P_Data_RDSAP] add [FirstFloorInsulationEvidence] nvarchar(100), [FirstFloorInsulation] nvarchar(100), [WallLocationAlt] nvarchar(100)");
                // With no WHERE clause, every exported row receives the same values: 'Not
                // Applicable', 'Unknown' and 'Main Property' in the three new columns. If no rows
                // were exported, the columns are still added but nothing is updated.
                sdf.Execute("update [P_Data_RDSAP] set [FirstFloorInsulationEvidence] = 'Not Applicable', [FirstFloorInsulation] = 'Unknown' , [WallLocationAlt] = 'Main Property'");
                // This connection is closed inside the try block; sa is the only connection
                // released in the finally block.
                sdf.Dispose();

                #endregion

                // Energy reference tables are copied whole with select * into lsEPC. They are not
                // filtered by SelectionCriteria and get no copy setting from here, so they are
                // written on every export that reaches this point.
                CopyTableFromSQLToSDF("select * from [ED_Addenda]", "ED_Addenda", "lsEPC");
                CopyTableFromSQLToSDF("select * from [ED_DatabaseVersion]", "ED_DatabaseVersion", "lsEPC");
                CopyTableFromSQLToSDF("select * from [ED_RPD]", "ED_RPD", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_DatabaseVersion]", "Product_DatabaseVersion", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_FuelPrices]", "Product_FuelPrices", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_MH_Cogen]", "Product_MH_Cogen", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_MH_Cooker]", "Product_MH_Cooker", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_MH_GasOil]", "Product_MH_GasOil", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_MH_HeatPump]", "Product_MH_HeatPump", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_MH_SolidFuel]", "Product_MH_SolidFuel", "lsEPC");
                CopyTableFromSQLToSDF("select * from [Product_Postcodes]", "Product_Postcodes", "lsEPC");
                CopyTableFromSQLToSDF("select * from [SAP_HeatingSystemControls]", "SAP_HeatingSystemControls", "lsEPC");
                CopyTableFromSQLToSDF("select * from [SAP_HeatingSystems]", "SAP_HeatingSystems", "lsEPC");
                CopyTableFromSQLToSDF("select * from [SAP_SecondaryHeating]", "SAP_SecondaryHeating", "lsEPC");
                CopyTableFromSQLToSDF("select * from [SAP_WaterHeatingSystems]", "SAP_WaterHeatingSystems", "lsEPC");

                // The updated flags are cleared only when PreserveSurveysUpdatedOnExport is false;
                // when it is true, they stay as copied from the server.
                if (!PreserveSurveysUpdatedOnExport) {
                    ClearPartialSurveyUpdatedFlagsInSDF();
                }

                // Runs last, after every copy and adjustment above has finished; an exception in
                // any earlier step skips it.
                CreateSettingsTableInSDF();
            }

            catch (Exception ex) {
                // Passes the exception on to the caller; the finally block still disposes sa as
                // the exception leaves the method.
                throw ex;
            }

            finally {
                // Releases the surveys.sdf connection whether the export finished or stopped with
                // an exception.
                sa.Dispose();
            }
        }
    }
}
