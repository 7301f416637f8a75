/*
 * Moves data between the local housing database and an external system through CSV files. One
 * routine imports property addresses, location categories and property attributes. Two routines
 * export rate levels, questions and outstanding maintenance. One routine imports renewal years
 * that reschedule planned maintenance. Each public routine resets
 * SystemSettings.OrganisationSettings, opens its own SQLServer connection and LogFile, and
 * disposes the connection in a finally block. The two imports run all their database writes in one
 * transaction that is committed after the last row, so an exception rolls back the whole file;
 * Aspose.Cells handles reading and CSV writing.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using Lifespan.Business_Objects;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;

namespace Lifespan.arcHouseInterface
{
    /// <summary>
    /// Has no fields, so each public method stands alone and writes its own log file; one method is
    /// called per run.
    /// </summary>
    public  class ArchouseLink
    { 
      
        

        /// <summary>
        /// Reads properties.csv and the mapping spreadsheet, then for each row creates or updates
        /// the address keyed by its UPRN, its eight location codes and every attribute the mapping
        /// marks as 'Attribute'. A missing file is logged and the method returns before the
        /// transaction starts. Rows with a blank UPRN are skipped. Any thrown exception, such as a
        /// mapped column absent from the import table, rolls back every row already written.
        /// </summary>
        public void ImportProperties()
        {
            // Gives the static SystemSettings fresh organisation settings before any setting, such
            // as the import folder, is read; the other three public methods do the same.
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            SQLServer server = Utilities.CreateSqlServer();
            LogFile Log = new LogFile("arcHouse Property Import");
            HistoryDao HistoryDao = new HistoryDao();
            AddressDao AddressDao = new AddressDao();
            LookupPropertyAttributeDao LookupPropertyAttributeDao = new LookupPropertyAttributeDao();
            PropertyAttributeDao PropertyAttributeDao = new PropertyAttributeDao();
            LookupPropertyValueDao LookupPropertyValueDao = new LookupPropertyValueDao();

            SpecialistSurveyDao SpecialistSurveyDao = new SpecialistSurveyDao();
            // Read once before the loop and given to every attribute lookup created during the
            // run.
            int specialistCode = 0;
            string LifespanUPRN = string.Empty;
            // Set for each row, either from a mapped name through GetOrCreateLocation or from the
            // matching default loaded before the loop; their Code values are written onto the
            // address.
            LocationCategory estate, district, block, archetype, analysis1, analysis2, analysis3, analysis4;

            // Cleared at the top of every row so that a value from one row never carries into the
            // next.
            string Address1 = string.Empty;
            string Address2 = string.Empty;
            string Town = string.Empty;
            string County = string.Empty;
            string Postcode = string.Empty;
            
            try
            {
                Log.WriteLogFileHeader();
                Log.WriteSeparatorToLog();
                // The file name is fixed; only the folder comes from settings.
                string file = Path.Combine(
                    SystemSettings.ArchousePropertyImportFolder, "properties.csv");

                Log.WriteToLog("Property Import File location: " + file);
                Log.WriteSeparatorToLog();

                if (!System.IO.File.Exists(file))
                {
                    Log.WriteExceptionToLog("Property Import File (properties.csv) not found at expected location.  Please update configuration and try again.");
                    return;
                }

                Log.WriteToLog("Loading Import File.......");
                // Only the first 21 columns are read, by position, into fixed names such as
                // PRUSRCDE, so the mapping spreadsheet must refer to these names and not to the
                // file's own headings.
                DataTable ImportData = ReadPropertyImportFile(file);
                Log.WriteToLog("Import File Loaded");
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Loading Mapping Spreadsheet 'arcHouse Interface Mapping.xls'...");
                // The mapping spreadsheet must sit in the application directory under this fixed
                // name.
                string mappingfile = Path.Combine(Utilities.GetApplicationDirectory(), "arcHouse Interface Mapping.xls");

                if (!System.IO.File.Exists(mappingfile))
                {
                    Log.WriteExceptionToLog("Mapping Spreadsheet 'arcHouse Interface Mapping.xls' not found in program directory. Unable to continue.");
                    return;
                }

                // Each mapping row links a source column name, a field type and a target field
                // name; GetMappedFieldValue uses the first row whose target name matches.
                DataTable Mapping = ReadMappingSpreadsheet(mappingfile);
                Log.WriteToLog("Mapping Spreadsheet Loaded");

                Log.WriteToLog("Importing Properties.......");

                // The eight default categories are fetched once, before the transaction, and are
                // used whenever a row leaves the matching location name blank or unmapped.
                LocationCategory defaultDistrict = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.District, server);
                LocationCategory defaultEstate = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Estate, server);
                LocationCategory defaultBlock = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Block, server);
                LocationCategory defaultArchetype = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Archetype, server);
                LocationCategory defaultAnalysis1 = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis1, server);
                LocationCategory defaultAnalysis2 = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis2, server);
                LocationCategory defaultAnalysis3 = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis3, server);
                LocationCategory defaultAnalysis4 = AddressDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis4, server);
                // Also read once; used only when an attribute lookup has to be created.
                specialistCode = SpecialistSurveyDao.GetDefaultSpecialistCode(server);

                // Begun after all read-only lookups, so the per-row creates, updates and history
                // records commit or roll back together at the end.
                server.BeginTransaction();
				// Rows are processed in file order; the row number in log messages is this index
				// plus one.
				for (int i = 0; i < ImportData.Rows.Count; i++)
				{
                    DataRow DataRow = ImportData.Rows[i];

                    // Cut to at most 20 characters: a 25-character code keeps its first 20. This
                    // truncated value is the key used both to find and to create the address.
                    LifespanUPRN = SafeSubString(ConvertAdapter.ToString(DataRow["PRUSRCDE"]), 0, 20);

					// Logged and skipped before any database call for this row.
					if (string.IsNullOrEmpty(LifespanUPRN))
					{
						Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION :  Blank UPRN");
						continue;
					}
                    
                    // Null means the UPRN is new. The same reference is later compared with the
                    // edited copy to choose between create, update or no write, and it is passed
                    // to the history diff.
                    Address Address = AddressDao.SelectAddress(LifespanUPRN, server);

                    Address1 = string.Empty;
                    Address2 = string.Empty;
                    Town = string.Empty;
                    County = string.Empty;
                    Postcode = string.Empty;

                    string TempString;
                    // Each location follows the same pattern. A non-blank mapped value, cut to 50
                    // characters, is found or created as a category. A blank or unmapped value
                    // (GetMappedFieldValue returns null when no mapping row exists) falls back to
                    // the default. The codes are always reassigned below, so a blank location in
                    // the file resets an existing address to the default category.
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("EstateName", DataRow, Mapping)))
                    {
                        estate = GetOrCreateLocation(Utilities.LocationDescription.Estate, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        estate = defaultEstate;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("DistrictName", DataRow, Mapping)))
                    {
                        district = GetOrCreateLocation(Utilities.LocationDescription.District, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        district = defaultDistrict;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("BlockName", DataRow, Mapping)))
                    {
                        block = GetOrCreateLocation(Utilities.LocationDescription.Block, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        block = defaultBlock;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("ArchetypeName", DataRow, Mapping)))
                    {
                        archetype = GetOrCreateLocation(Utilities.LocationDescription.Archetype, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        archetype = defaultArchetype;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Analysis1Name", DataRow, Mapping)))
                    {
                        analysis1 = GetOrCreateLocation(Utilities.LocationDescription.Analysis1, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        analysis1 = defaultAnalysis1;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Analysis2Name", DataRow, Mapping)))
                    {
                        analysis2 = GetOrCreateLocation(Utilities.LocationDescription.Analysis2, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        analysis2 = defaultAnalysis2;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Analysis3Name", DataRow, Mapping)))
                    {
                        analysis3 = GetOrCreateLocation(Utilities.LocationDescription.Analysis3, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        analysis3 = defaultAnalysis3;
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Analysis4Name", DataRow, Mapping)))
                    {
                        analysis4 = GetOrCreateLocation(Utilities.LocationDescription.Analysis4, SafeSubString(TempString, 0, 50), server);
                    }
                    else
                    {
                        analysis4 = defaultAnalysis4;
                    }

                    TempString = string.Empty;
                    // Address parts are limited to 100, 100, 30, 30 and 10 characters for the two
                    // lines, town, county and postcode. A blank value leaves the local empty,
                    // which for an existing address means the stored value is kept.
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Address1", DataRow, Mapping)))
                    {
                        Address1 = SafeSubString(TempString, 0, 100);
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Address2", DataRow, Mapping)))
                    {
                        Address2 = SafeSubString(TempString, 0, 100);
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Town", DataRow, Mapping)))
                    {
                        Town = SafeSubString(TempString, 0, 30);
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("County", DataRow, Mapping)))
                    {
                        County = SafeSubString(TempString, 0, 30);
                    }
                    TempString = string.Empty;
                    if (!string.IsNullOrEmpty(TempString = GetMappedFieldValue("Postcode", DataRow, Mapping)))
                    {
                        Postcode = SafeSubString(TempString, 0, 10);
                    }

                    Address EditedAddress;

                    // A new address gets every flag false, no dates, zero rent and fixed surveyor,
                    // consultant, clone-type and survey-type strings before the five imported
                    // address parts are applied.
                    if (Address == null)
                    {
                        EditedAddress = new Address();
                        EditedAddress.UPRN = LifespanUPRN;
                        EditedAddress.AddressList = false;
                        EditedAddress.Found = false;
                        EditedAddress.Marked = false;
                        EditedAddress.Resurvey = false;
                        EditedAddress.SurveyTemplate = false;
                        EditedAddress.Updated = false;
                        EditedAddress.Validated = false;
                        EditedAddress.DataValidationOverride = false;
                        EditedAddress.NoAccess = false;

                        EditedAddress.SurveyorName = "Orchard";
                        EditedAddress.ConsultantName = "arcHouse";
                        EditedAddress.ClonedFromUPRN = string.Empty;
                        EditedAddress.Rent = 0;
                        // SurveyDate is stamped with the time of the import.
                        EditedAddress.SurveyDate = DateTime.Now;
                        EditedAddress.Comments = string.Empty;
                        EditedAddress.CloneType = "Address Only";
                        EditedAddress.SurveyType = "Dwelling";

                        EditedAddress.DemolishedDate = null;
                        EditedAddress.DemolishedProperty = false;
                        EditedAddress.LeaseExpiryDate = null;
                        EditedAddress.LeaseProperty = false;
                        EditedAddress.SoldDate = null;
                        EditedAddress.SoldProperty = false;
                        EditedAddress.TransferedProperty = false;
                        EditedAddress.TransferedDate = null;
                        EditedAddress.ExpiredProperty1 = false;
                        EditedAddress.ExpiredDate1 = null;
                        EditedAddress.ExpiredProperty2 = false;
                        EditedAddress.ExpiredDate2 = null;

                        EditedAddress.Address1 = Address1;
                        EditedAddress.Address2 = Address2;
                        EditedAddress.Town = Town;
                        EditedAddress.County = County;
                        EditedAddress.Postcode = Postcode;

                        
                    }
                    else
                    {
                        // Editing a clone leaves Address unchanged, so the Equals test and
                        // GetChangesAddress below can compare the stored and edited versions.
                        EditedAddress = (Address)Address.Clone();

                        // These locals are refilled from the stored address, then given to EditedAddress.
                        if (string.IsNullOrEmpty(Address1))
                        {
                            Address1 = EditedAddress.Address1;
                        }
                        if (string.IsNullOrEmpty(Address2))
                        {
                            Address2 = EditedAddress.Address2;
                        }
                        if (string.IsNullOrEmpty(Town))
                        {
                            Town = EditedAddress.Town;
                        }
                        if (string.IsNullOrEmpty(County))
                        {
                            County = EditedAddress.County;
                        }
                        if (string.IsNullOrEmpty(Postcode))
                        {
                            Postcode = EditedAddress.Postcode;
                        }
                        // Example: stored town 'X' and a blank imported town give Town = 'X', so
                        // this import can replace address parts but never clear them.
                        EditedAddress.Address1 = Address1;
                        EditedAddress.Address2 = Address2;
                        EditedAddress.Town = Town;
                        EditedAddress.County = County;
                        EditedAddress.Postcode = Postcode;
                    }

                    // Location codes are set after the branch, for both new and existing
                    // addresses, from the categories chosen above.
                    EditedAddress.DistrictCode = district.Code;
                    EditedAddress.EstateCode = estate.Code;
                    EditedAddress.BlockCode = block.Code;
                    EditedAddress.ArchetypeCode = archetype.Code;
                    EditedAddress.Analysis1Code = analysis1.Code;
                    EditedAddress.Analysis2Code = analysis2.Code;
                    EditedAddress.Analysis3Code = analysis3.Code;
                    EditedAddress.Analysis4Code = analysis4.Code;

                    History History = new History();

                    bool HistoryDetected = false;
                    if (Address == null)
                    {
                        // The existing comment covers the read-back; it also gives EditedAddress
                        // the PropertyCode that the attribute loop below depends on.
                        AddressDao.CreateAddress(EditedAddress, server);
                        EditedAddress = AddressDao.SelectAddress(EditedAddress.UPRN, server); // populate missing codes
                        History.Action = "Append";
                        History.ProcedureName = "Archouse Import " + Environment.NewLine + "New Address";
                        HistoryDetected = true;
                        Log.WriteToLog("New Address Created with UPRN: " + EditedAddress.UPRN);
                    }
                    else if (Address.Equals(EditedAddress) == false)
                    {
                        // Reached only when Address.Equals reports a difference; an unchanged row
                        // writes no address update and no address history.
                        AddressDao.UpdateAddress(EditedAddress, server);
                        History.Action = "Update";
                        History.ProcedureName = "Archouse Import " + Environment.NewLine + "Edit Address";
                        HistoryDetected = true;
                        Log.WriteToLog("Existing Address Updated at UPRN: " + EditedAddress.UPRN);
                        
                    }

                    // History is written for both create and update; for a new address the
                    // original passed to GetChangesAddress is null.
                    if (HistoryDetected)
                    {
                        History.TableName = "Surveys - Properties";
                        History.UPRN = EditedAddress.UPRN;
                        History.Address = EditedAddress.FormattedAddress;
                        History.RecordDescription = string.Empty;
                        History.GetChangesAddress(Address, EditedAddress);
                        HistoryDao.CreateHistory(History, server);
                    }
                    
                    // Runs for every row, including rows whose address was unchanged. Each mapping
                    // row of type 'Attribute' names a target field whose value is read from this
                    // row and cut to 255 characters.
                    foreach (DataRow AttrRow in Mapping.Select("[Lifespan Field Type] = 'Attribute'"))
                    {
                        string fieldname = ConvertAdapter.ToString(AttrRow["Lifespan Fieldname"]);
                        string value = SafeSubString(GetMappedFieldValue(fieldname, DataRow, Mapping), 0, 255);

                        LookupPropertyAttribute LookupAttribute = LookupPropertyAttributeDao.SelectLookupPropertyAttribute(fieldname, server);
                        // An attribute missing from the lookup is created with menu order 1, the
                        // default specialist code and no value list, then read back so that
                        // AttributeCode is populated.
                        if (LookupAttribute == null)
                        {
                            LookupAttribute = new LookupPropertyAttribute();
                            LookupAttribute.Attribute = fieldname;
                            LookupAttribute.MenuOrder = 1;
                            LookupAttribute.SpecialistCode = specialistCode;
                            LookupAttribute.ValueList = false;
                            LookupPropertyAttributeDao.CreateLookupPropertyAttribute(LookupAttribute, server);
                            LookupAttribute = LookupPropertyAttributeDao.SelectLookupPropertyAttribute(fieldname, server);
                        }

                        LookupPropertyValue LookupValue = null;

                        // Only attributes flagged with a value list turn the text into a lookup
                        // value, creating it with menu order 1 and reading it back when missing.
                        // Attributes created just above have ValueList false and skip this step.
                        if (LookupAttribute.ValueList)
                        {
                            LookupValue = LookupPropertyValueDao.SelectLookupPropertyValue(LookupAttribute.AttributeCode, value, server);
                            if (LookupValue == null)
                            {
                                LookupValue = new LookupPropertyValue();
                                LookupValue.AttributeCode = LookupAttribute.AttributeCode;
                                LookupValue.MenuOrder = 1;
                                LookupValue.Value = value;
                
                                LookupPropertyValueDao.CreateLookupPropertyValue(LookupValue, server);
                                LookupValue = LookupPropertyValueDao.SelectLookupPropertyValue(LookupAttribute.AttributeCode, value, server);
                            }
                        }
                        
                        // Looked up by the address's PropertyCode and the field name, so a
                        // repeated import updates the same row instead of adding another.
                        PropertyAttribute PropertyAttribute = PropertyAttributeDao.SelectPropertyAttribute(EditedAddress.PropertyCode, fieldname, server);
                        // Reset for each attribute so history is written only for an attribute
                        // that was created or changed. The History object is shared with the
                        // address step; its table name, action and procedure name are overwritten
                        // here.
                        HistoryDetected = false;
                        PropertyAttribute PropertyAttributeEdit;
                        if (PropertyAttribute == null)
                        {
                            PropertyAttributeEdit = new PropertyAttribute();
                            PropertyAttributeEdit.Attribute = fieldname;
                            PropertyAttributeEdit.MenuOrder = LookupAttribute.MenuOrder;
                            PropertyAttributeEdit.PropertyCode = EditedAddress.PropertyCode;
                            PropertyAttributeEdit.Value = value;
                            if (LookupAttribute.ValueList)
                            {
                                // LookupValue is non-null here because the value-list branch above
                                // either found or created it.
                                PropertyAttributeEdit.ValueCode = LookupValue.ValueCode;
                            }
                            PropertyAttributeDao.CreatePropertyAttribute(PropertyAttributeEdit, server);
                            History.Action = "Append";
                            History.ProcedureName = "Archouse Import " + Environment.NewLine + "New Property Attribute";
                            HistoryDetected = true;
                            Log.WriteToLog("New Attribute: '" + fieldname + "' Created at UPRN: " + EditedAddress.UPRN);                        
                        }
                        else
                        {
                            // Edits a clone so the stored version stays available for Equals and
                            // GetChangesPropertyAttribute; an identical value produces no update
                            // and no history.
                            PropertyAttributeEdit =
                                (PropertyAttribute)PropertyAttribute.Clone();
                            PropertyAttributeEdit.Value = value;
                            if (LookupAttribute.ValueList)
                            {
                                PropertyAttributeEdit.ValueCode = LookupValue.ValueCode;
                            }
                       
                            if (PropertyAttributeEdit.Equals(PropertyAttribute) == false)
                            {
                                PropertyAttributeDao.UpdatePropertyAttribute(PropertyAttributeEdit, server);

                                History.Action = "Update";
                                History.ProcedureName = "Archouse Import " + Environment.NewLine + "New Property Attribute";
                                HistoryDetected = true;
                                Log.WriteToLog("Existing Attribute: '" + fieldname + "' Updated at UPRN: " + EditedAddress.UPRN);    
                            }
                        }

                        if (HistoryDetected)
                        {
                            History.TableName = "Surveys - Property Attributes";
                            // For a newly created attribute the original passed in is null.
                            History.GetChangesPropertyAttribute(PropertyAttribute, PropertyAttributeEdit);
                            HistoryDao.CreateHistory(History, server);
                        }
                        
                    }
				}

                // Reached only after every row has been processed without an exception; the
                // success footer follows the commit.
                server.CommitTransaction();

                Log.WriteToLog("Property Import Completed");
                Log.WriteSeparatorToLog();
                Log.WriteSuccessfulLogFileFooter();
            }
            catch(Exception ex)
            {
                // Message, stack trace and the fatal footer are logged before RollbackTransaction
                // discards every row of the run.
                Log.WriteExceptionToLog(ex.Message);
                Log.WriteToLog(ex.StackTrace);
                Log.WriteFatalExceptionLogFileFooter();
                server.RollbackTransaction();
            }
            finally
            {
                // Runs on every path, including the early returns for missing files.
                server.Dispose();
            }
        }

        /// <summary>
        /// Writes levels.csv and questions.csv to the configured rates export folder from the rates
        /// lookup tables. Each file is built as one DataTable: the first query's result has the
        /// rows of later queries appended by column position, and the table is then passed to
        /// ExportCsv. Nothing is written to the database. A failure is logged and the method ends,
        /// leaving any file already written in place.
        /// </summary>
        public void ExportRates()
        {
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();

            LogFile Log = new LogFile("arcHouse Rates-Attributes Export");
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                Log.WriteLogFileHeader();
                Log.WriteSeparatorToLog();
                string Levelsfilepath = Path.Combine(
                    SystemSettings.ArchouseRatesExportFolder, "levels.csv");

                Log.WriteToLog("Levels Export File location: " + Levelsfilepath);
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Loading Export information from Lifespan database......");
                // Parent levels: one row per maintenance group with its rates type, reference 'LS'
                // plus its code (group 7 gives LS7), a blank parent and leaf flag 'No', ordered by
                // MenuOrder.
                string sql =  @"
select 
[Lookup - Rates Types].[Type] as 'SURVDESC',
('LS' + convert(varchar, [Lookup - Maintenance Groups].[MaintenanceGroupCode])) as 'EXTREF',
[Lookup - Maintenance Groups].[MaintenanceGroup] as 'LEVELDSC',
'' as 'PLEVEXTR',
'No' as 'LEAFLEV'

from [Lookup - Maintenance Groups]
inner join [Lookup - Rates Groups] 
on [Lookup - Rates Groups].[RatesGroupCode] = [Lookup - Maintenance Groups].[RatesGroupCode]
inner join [Lookup - Rates Types]
on [Lookup - Rates Types].[RatesTypeCode] = [Lookup - Rates Groups].[RatesTypeCode]

order by [MenuOrder] 
";
                DataTable LevelsReportTable = server.GetDataTable(sql);
                // Leaf levels: one row for each pairing of a rates item with a maintenance group
                // in the same rates group. Each row has reference LSLEAF plus the item code and
                // the group's LS reference as its parent, so item 12 under group 7 gives LSLEAF12
                // with parent LS7. These rows are unordered and come after all parent rows.
                sql = @"
select 
[Lookup - Rates Types].[Type] as 'SURVDESC',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) as 'EXTREF',
[Lookup - Rates Items].[Item] as 'LEVELDSC',
('LS' + convert(varchar, [Lookup - Maintenance Groups].[MaintenanceGroupCode])) as 'PLEVEXTR',
'Yes' as 'LEAFLEV'

from [Lookup - Rates Items]
inner join [Lookup - Rates Groups] 
on [Lookup - Rates Groups].[RatesGroupCode] = [Lookup - Rates Items].[RatesGroupCode]
inner join [Lookup - Maintenance Groups] 
on [Lookup - Maintenance Groups].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode]
inner join [Lookup - Rates Types]
on [Lookup - Rates Types].[RatesTypeCode] = [Lookup - Rates Groups].[RatesTypeCode]
";
                DataTable Temp = server.GetDataTable(sql);

                // Values are copied by index, so both queries must keep the same five columns in
                // the same order; column names are not matched.
                for (int i = 0; i < Temp.Rows.Count; i++)
                {
                    LevelsReportTable.Rows.Add(LevelsReportTable.NewRow());
                    for (int j = 0; j < Temp.Columns.Count; j++)
                    {
                        LevelsReportTable.Rows[LevelsReportTable.Rows.Count - 1][j] = Temp.Rows[i][j];
                    }
                }

                Log.WriteToLog("Information Loaded - " + LevelsReportTable.Rows.Count + " Rows to Export");
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Exporting Data.......");
                // Written without a heading line; see ExportCsv.
                ExportCsv(LevelsReportTable, Levelsfilepath);
                Log.WriteToLog("Export Completed");
                Log.WriteSeparatorToLog();
                Log.WriteSeparatorToLog();



                //  Questions export

                string Questionsfilepath = Path.Combine(
    SystemSettings.ArchouseRatesExportFolder, "questions.csv");

                Log.WriteToLog("Questions Export File location: " + Questionsfilepath);
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Loading Export information from Lifespan database......");
                // One renewal-year question per rates item: numeric, with reference LSLEAF plus
                // the item code plus RENEWAL (item 12 gives LSLEAF12RENEWAL) and the item's LSLEAF
                // reference as its parent level.
                sql = @"
select 
'Q' as 'OISRECID',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) + 'RENEWAL' as 'EXTREF',
'Renewal Year' as 'QLABEL',
'NUM' as 'QTYPE',
'FILL' as 'QDISPLAY',
'>>>9' as 'QFORMAT',
'Yes' as 'QHISTORY',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) as 'PLVLEXT',
'10.00' as 'QLENGTH'

from [Lookup - Rates Items]
";
                DataTable QuestionsReportTable = server.GetDataTable(sql);

                // One type question per item, with a reference ending in TYPE, plus a trailing
                // RatesItemCode column used only to select that item's choices below.
                sql = @"
select 
'Q' as 'OISRECID',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) + 'TYPE' as 'EXTREF',
[Lookup - Rates Items].[Item] + ' - Type' as 'QLABEL',
'CHL' as 'QTYPE',
'PROMPT' as 'QDISPLAY',
'x(5)' as 'QFORMAT',
'Yes' as 'QHISTORY',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) as 'PLVLEXT',
'5' as 'QLENGTH',
[Lookup - Rates Items].[RatesItemCode]

from [Lookup - Rates Items]
";
                DataTable Temp1 = server.GetDataTable(sql);

                for (int i = 0; i < Temp1.Rows.Count; i++)
                {
                    QuestionsReportTable.Rows.Add(QuestionsReportTable.NewRow());
                    // The bound is the questions table's column count, so Temp1's extra
                    // RatesItemCode column is not copied.
                    for (int j = 0; j < QuestionsReportTable.Columns.Count; j++)
                    {
                        QuestionsReportTable.Rows[QuestionsReportTable.Rows.Count - 1][j] = Temp1.Rows[i][j];
                    }

                    //  now add choices
                    DataTable Choices = server.GetDataTable(@"
select 
'C' as 'OISRECID',
('LSMATERIAL' + convert(varchar, [Lookup - Rates Header].[RatesHeaderCode])) as 'CHLICODE',
[Lookup - Rates Header].[Material] as 'CHLDSC',
('LSMATERIAL' + convert(varchar, [Lookup - Rates Header].[RatesHeaderCode])) as 'EXTREF'

from [Lookup - Rates Items]
inner join [Lookup - Rates Header] 
on [Lookup - Rates Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode]

where [Lookup - Rates Header].[RatesItemCode] = " + Temp1.Rows[i]["RatesItemCode"].ToString());

                    // Each choice row is appended directly after its type question. Its four
                    // values fill the first four columns by position: the material code lands
                    // under EXTREF, the material name under QLABEL and the choice reference under
                    // QTYPE, and the remaining columns stay empty.
                    for (int k = 0; k < Choices.Rows.Count; k++)
                    {
                        QuestionsReportTable.Rows.Add(QuestionsReportTable.NewRow());
                        for (int l = 0; l < Choices.Columns.Count; l++)
                        {
                            QuestionsReportTable.Rows[QuestionsReportTable.Rows.Count - 1][l] = Choices.Rows[k][l];
                        }                        
                    }
                }

                // The count covers all rows: renewal questions, type questions and choice rows.
                Log.WriteToLog("Information Loaded - " + QuestionsReportTable.Rows.Count + " Rows to Export");
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Exporting Data.......");
                ExportCsv(QuestionsReportTable, Questionsfilepath);
                Log.WriteToLog("Export Completed");
                Log.WriteSeparatorToLog();

                Log.WriteSuccessfulLogFileFooter();
            }
            catch (Exception ex)
            {
                Log.WriteExceptionToLog(ex.Message);
                Log.WriteToLog(ex.StackTrace);
                Log.WriteFatalExceptionLogFileFooter();
            }
            finally
            {
                server.Dispose();
            }
        }

        /// <summary>
        /// Writes dataout.csv to the configured maintenance export folder. It has two answer rows
        /// for each maintenance header that still has at least one uncompleted data row: the
        /// material of the earliest uncompleted action, and that action's year. Both queries return
        /// the same three columns, and the second result is appended to the first by position.
        /// </summary>
        public void ExportPlannedMaintenance()
        {
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();

            LogFile Log = new LogFile("arcHouse Maintenance Export");
            SQLServer server = Utilities.CreateSqlServer();
            try
            {        
                Log.WriteLogFileHeader();
                Log.WriteSeparatorToLog();
                string MaintenanceReportFilepath = Path.Combine(
                    SystemSettings.ArchouseMaintenanceExportFolder, "dataout.csv");

                Log.WriteToLog("Maintenance Data Export File location: " + MaintenanceReportFilepath);
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Loading Export information from Lifespan database......");

                // TYPE answers: the property UPRN, reference LSLEAF plus the item code plus TYPE,
                // and the material of the uncompleted data row with the lowest ActionYear.
                // Completed null counts as not completed, and the where clause drops headers whose
                // data rows are all completed.
                string sql = @"
select 
[Surveys - Properties].[UPRN] as 'PRREFCDE',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) + 'TYPE' as 'QEXTREF',
(
	select top 1 [Material]
	from [Surveys - Maintenance - Data]
	inner join [Lookup - Rates Header]
	on [Lookup - Rates Header].[RatesHeaderCode] = [Surveys - Maintenance - Data].[RatesHeaderCode]
	where [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
	and ([Surveys - Maintenance - Data].[Completed] is null or [Surveys - Maintenance - Data].[Completed] = 0)
	order by [ActionYear] ASC
) as 'QDATA'

from [Surveys - Properties]
inner join [Surveys - Maintenance - Header] 
on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode]
inner join [Lookup - Rates Items]
on [Lookup - Rates Items].[RatesItemCode] = [Surveys - Maintenance - Header].[RatesItemCode]

where 
(
	select count([ActionYear])
	from [Surveys - Maintenance - Data]
	where [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
	and ([Surveys - Maintenance - Data].[Completed] is null or [Surveys - Maintenance - Data].[Completed] = 0)
) > 0
";
                DataTable MaintenanceReportTable = server.GetDataTable(sql);
                // RENEWAL answers use the same filter and ordering but return the earliest
                // uncompleted ActionYear itself; all TYPE rows come before all RENEWAL rows in the
                // output.
                sql = @"
select 
[Surveys - Properties].[UPRN] as 'PRREFCDE',
('LSLEAF' + convert(varchar, [Lookup - Rates Items].[RatesItemCode])) + 'RENEWAL' as 'QEXTREF',
(
	select top 1 [ActionYear]
	from [Surveys - Maintenance - Data]
	where [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
	and ([Surveys - Maintenance - Data].[Completed] is null or [Surveys - Maintenance - Data].[Completed] = 0)
	order by [ActionYear] ASC
) as 'QDATA'

from [Surveys - Properties]
inner join [Surveys - Maintenance - Header] 
on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode]
inner join [Lookup - Rates Items]
on [Lookup - Rates Items].[RatesItemCode] = [Surveys - Maintenance - Header].[RatesItemCode]

where 
(
	select count([ActionYear])
	from [Surveys - Maintenance - Data]
	where [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
	and ([Surveys - Maintenance - Data].[Completed] is null or [Surveys - Maintenance - Data].[Completed] = 0)
	
) > 0
";
                DataTable Temp = server.GetDataTable(sql);

                for (int i = 0; i < Temp.Rows.Count; i++)
                {
                    MaintenanceReportTable.Rows.Add(MaintenanceReportTable.NewRow());
                    for (int j = 0; j < Temp.Columns.Count; j++)
                    {
                        MaintenanceReportTable.Rows[MaintenanceReportTable.Rows.Count - 1][j] = Temp.Rows[i][j];
                    }
                }

                Log.WriteToLog("Information Loaded - " + MaintenanceReportTable.Rows.Count + " Rows to Export");
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Exporting Data.......");
                ExportCsv(MaintenanceReportTable, MaintenanceReportFilepath);
                Log.WriteToLog("Export Completed");
                Log.WriteSeparatorToLog();

                Log.WriteSuccessfulLogFileFooter();
            }
            catch (Exception ex)
            {
                Log.WriteExceptionToLog(ex.Message);
                Log.WriteToLog(ex.StackTrace);
                Log.WriteFatalExceptionLogFileFooter();
            }
            finally
            {
                server.Dispose();
            }
        }

        /// <summary>
        /// Reads datain.csv and, for each row whose reference names an item renewal, moves that
        /// item's next planned replacement to the given year. The current next action is marked
        /// done this year, every other uncompleted action is deleted, and a new schedule is built
        /// from the renewal year using the rates life. Rows that cannot be matched are logged and
        /// skipped, and everything runs in one transaction committed after the last row.
        /// </summary>
        public void ImportPlannedMaintenance()
        {
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();

            LogFile Log = new LogFile("arcHouse Maintenance Import");
            SQLServer server = Utilities.CreateSqlServer();

            AddressDao AddressDao = new AddressDao();
            MaintenanceDao MaintenanceDao = new MaintenanceDao();
            CyclicalBusObj CyclicalBusObj = new CyclicalBusObj();
            CyclicalHeaderDao CyclicalHeaderDao = new CyclicalHeaderDao();
            RatesDao RatesDao = new RatesDao();
            HistoryDao HistoryDao = new HistoryDao();

            try
            {
                // Read before the transaction opens and reused for every row. The first condition
                // code goes on the renewal entry, the default condition code on later cycle
                // entries, and the first priority code on both.
                int FirstConditionCode = RatesDao.GetFirstConditionCode(server);
                int DefaultConditionCode = RatesDao.GetDefaultConditionCode(server);
                int FirstPriorityCode = RatesDao.GetFirstPriorityCode(server);

                server.BeginTransaction();

                Log.WriteLogFileHeader();
                Log.WriteSeparatorToLog();
                string file = Path.Combine(
                    SystemSettings.ArchouseMaintenanceImportFolder, "datain.csv");

                Log.WriteToLog("Import File location: " + file);
                Log.WriteSeparatorToLog();

                if (!System.IO.File.Exists(file))
                {
                    Log.WriteExceptionToLog("Maintenance Renewal Year Data Import File (datain.csv) not found at expected location.  Please update configuration and try again.");
                    return;
                }

                Log.WriteToLog("Loading Import File.......");
                // Only the first three columns are read, by position: UPRN, external reference and
                // renewal year.
                DataTable ImportData = ReadMaintenanceImportFile(file);
                Log.WriteToLog("Import File Loaded");
                Log.WriteSeparatorToLog();

                Log.WriteToLog("Importing.......");

				for (int i = 0; i < ImportData.Rows.Count; i++)
				{
                    string UPRN = ConvertAdapter.ToString(ImportData.Rows[i][0]);
                    string FieldRef = ConvertAdapter.ToString(ImportData.Rows[i][1]);
                    // Converted before any checks; its range is validated only for rows that reach
                    // the renewal branch.
                    int RenewalYear = ConvertAdapter.ToInt32(ImportData.Rows[i][2]);
                    
                    Address Address = AddressDao.SelectAddress(UPRN, server);

					if (string.IsNullOrEmpty(UPRN))
					{
                        Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION :  Blank UPRN");
						continue;
					}
					
					// An unknown UPRN is logged with its row number and skipped; nothing is
					// created for it.
					if (Address == null)
					{
                        Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION : UPRN " + UPRN + " does not exist in lifespan");
						continue;
					}

					// Only references containing both LSLEAF and RENEWAL are handled; others, such
					// as TYPE answers, are skipped with no log entry. Example: LSLEAF12RENEWAL
					// strips to the item code 12.
					if (FieldRef.Contains("RENEWAL") && FieldRef.Contains("LSLEAF"))
					{
						string ItemCode = FieldRef.Replace("LSLEAF", string.Empty).Replace("RENEWAL", string.Empty);
						
						DataRow HeaderRow = null;
						int ItemCodeValue;
						// A code that does not parse leaves HeaderRow null and is reported below
						// as having no matching item; the query takes the first header for this
						// property and item.
						if (int.TryParse(ItemCode, out ItemCodeValue))
						{
							HeaderRow = server.GetDataRow(@"
select top 1
[MaintenanceHeaderCode]

from
[Surveys - Maintenance - Header]

where [PropertyCode] = " + Address.PropertyCode + @"
and [RatesItemCode] = " + ItemCodeValue);
						}

						if (HeaderRow == null)
						{
                            Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION : UPRN " + UPRN + " does not have a matching item for reference " + FieldRef);
							continue;
						}
						
						// Null means the header has no scheduled planned action left to replace.
						MaintenanceData NextAction = CyclicalBusObj.GetNextScheduledPlannedMaintenance(ConvertAdapter.ToInt32(HeaderRow[0]), server);

						if (NextAction == null)
						{
                            Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION : UPRN " + UPRN + " is missing the next replacement for item reference " + FieldRef);
							continue;
						}

						// Years outside 1900 to 2100 inclusive are rejected; this check comes
						// after the header and next-action lookups.
						if (RenewalYear < 1900 || RenewalYear > 2100)
						{
                            Log.WriteToLog("Row " + ConvertAdapter.ToString(i + 1) + ": EXCEPTION : Invalid Renewal Year " + RenewalYear);
							continue;
						}
						
						// When the imported year already equals the next action's year, the row
						// writes nothing.
						if (NextAction.ActionYear != RenewalYear)
						{
                            // The header's InstallationDate is set to now on a clone, and the
                            // old-versus-new diff is recorded. The History object returned by
                            // HistoryFindAddress is reused for the data change below, with only
                            // its table name changed.
                            MaintenanceHeader MaintenanceHeaderOld = MaintenanceDao.SelectMaintenanceHeader(NextAction.MaintenanceHeaderCode, server);
							MaintenanceHeader MaintenanceHeaderNew = (MaintenanceHeader)MaintenanceHeaderOld.Clone();
							MaintenanceHeaderNew.InstallationDate = DateTime.Now;
							MaintenanceDao.UpdateMaintenanceHeader(MaintenanceHeaderNew, server);

                            History History = new History();
                            History.TableName = "Surveys - Maintenance - Header";
                            History.ProcedureName = "Archouse Import" + Environment.NewLine + "Edit Maintenance";
                            History.Action = "Update";
                            History = HistoryDao.HistoryFindAddress(History, Address.PropertyCode, server);
                            History.GetChangesMaintenance(MaintenanceHeaderOld, MaintenanceHeaderNew);
                            HistoryDao.CreateHistory(History, server);

                            // The current next action is recorded as completed in the current
                            // year; the clone keeps its prior state for the history diff.
                            MaintenanceData MaintenanceDataOld = (MaintenanceData)NextAction.Clone();
							NextAction.ActionYear = ConvertAdapter.ToInt16(DateTime.Now.Year);
							NextAction.Completed = true;
							MaintenanceDao.UpdateMaintenanceData(NextAction, server);

                            History.TableName = "Surveys - Maintenance - Data";
                            History.GetChangesMaintenance(MaintenanceDataOld, NextAction);
                            HistoryDao.CreateHistory(History, server);
 
							// Deletes every uncompleted data row of the header, including future
							// cycle entries. The completed row just written remains, and
							// NextAction is then reused as the template for the new rows.
							server.Execute(@"
delete from [Surveys - Maintenance - Data] 
where ([Completed] is null or [Completed] = 0)
and [MaintenanceHeaderCode] = " + MaintenanceHeaderNew.MaintenanceHeaderCode);
							// The first new row is the renewal itself, at the imported year with
							// the first condition and priority codes.
							NextAction.Completed = false;
							NextAction.ConditionCode = FirstConditionCode;
							NextAction.PriorityCode = FirstPriorityCode;
							NextAction.ActionYear = ConvertAdapter.ToInt16(RenewalYear);
							MaintenanceDao.CreateMaintenanceData(NextAction, server);
							
							// Cycle entries start at the renewal year plus the rates life and step
							// by the life while the year stays at or below the current year plus
							// 49. Example: renewal year R and life 15 give R+15, R+30 and so on.
							// If R+15 already exceeds the limit, no cycle entry is added.
							int SafetyCheck = DateTime.Now.Year + 50 - 1;
							int CycleLife = RatesDao.SelectRatesData(NextAction.RatesDataCode, server).Life;
							int LastActionDate = RenewalYear + CycleLife;
							NextAction.Completed = false;
							NextAction.ConditionCode = DefaultConditionCode;
							NextAction.PriorityCode = FirstPriorityCode;
							
							// Create future entries in the maintenance table
							while (LastActionDate <= SafetyCheck)
							{
								NextAction.ActionYear = ConvertAdapter.ToInt16(LastActionDate);
								MaintenanceDao.CreateMaintenanceData(NextAction, server);
								LastActionDate = LastActionDate + CycleLife;
							}
							
							// reset the Cyclical Start Date
							CyclicalHeader CyclicalHeader = CyclicalHeaderDao.SelectCyclicalHeader(NextAction.MaintenanceHeaderCode, server);
							
							if (CyclicalHeader != null)
							{
                                // Sets only CyclicalStartDate to the new installation date; the
                                // next cyclical entry is then fetched and passed, with the same
                                // date, to UpdateExistingCyclicalSchedule.
                                server.Execute(@"
update [Surveys - Maintenance - Header]
set [CyclicalStartDate] = " + SqlHelpers.ConvertDateSqlString(MaintenanceHeaderNew.InstallationDate) + @"
where [MaintenanceHeaderCode] = " + NextAction.MaintenanceHeaderCode);

								CyclicalData CyclicalMaintenanceHeader = CyclicalBusObj.GetNextScheduledCyclicalMaintenance(CyclicalHeader.MaintenanceHeaderCode, server);
								CyclicalBusObj.UpdateExistingCyclicalSchedule(CyclicalHeader, CyclicalMaintenanceHeader, MaintenanceHeaderNew.InstallationDate.Value, server);
							}

							// Work out which SAP records need updating, and the new figure from Lifespan

							ArrayList ModifiedPropertyCodes = new ArrayList();
            
							// Holds just this property, so the follow-on updates below recalculate
							// figures for one property and the changed rates data.
							ModifiedPropertyCodes.Add(Address.PropertyCode);

                            // The configured DecentHomesVersion chooses which business object
                            // refreshes its data; both branches and the EcohomesBusObj update run
                            // inside the same transaction.
                            if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2)
                            {
                                DecentHomesBusObj DecentHomesBusObj = new DecentHomesBusObj();
                                DecentHomesBusObj.UpdateDH2Data(ModifiedPropertyCodes, NextAction.RatesDataCode, false, "0", false, server);
                            }
                            else
                            {
                                WhqsBusObj WhqsBusObj = new WhqsBusObj();
                                WhqsBusObj.UpdateWHQSData(ModifiedPropertyCodes, NextAction.RatesDataCode, true, server);
                            }

							EcohomesBusObj EcohomesBusObj = new EcohomesBusObj();
							EcohomesBusObj.UpdateFromMaintenanceLink(NextAction.RatesDataCode, ModifiedPropertyCodes, server);
						}
					}
				}
				
				// Commits every processed row together; if any row throws, nothing is committed.
				server.CommitTransaction();
            }
            catch(Exception ex)
            {
                Log.WriteExceptionToLog(ex.Message);
                Log.WriteToLog(ex.StackTrace);
                Log.WriteFatalExceptionLogFileFooter();
                server.RollbackTransaction();
            }
            finally
            {
                server.Dispose();
            }
        }

        /// <summary>
        /// Returns str unchanged when Length exceeds its length, otherwise Substring(StartIndex,
        /// Length). For example, ('ABCDEFG', 0, 5) gives 'ABCDE' and ('ABC', 0, 5) gives 'ABC'.
        /// Every caller passes StartIndex 0, and a null str throws on str.Length.
        /// </summary>
        private string SafeSubString(string str, int StartIndex, int Length)
        {
            if (Length > str.Length)
            {
                return str;
            }

            return str.Substring(StartIndex, Length);
        }

        /// <summary>
        /// Puts each cell of ReportTable into the first worksheet of a new Aspose.Cells workbook,
        /// one worksheet row per table row starting at row 0, then saves it as CSV at filepath.
        /// </summary>
        private void ExportCsv(DataTable ReportTable, string filepath)
        {
            AsposeCellsWrapper wrapper = new AsposeCellsWrapper();
            wrapper.SetLicense();

            Aspose.Cells.Workbook Workbook = new Aspose.Cells.Workbook();
            Aspose.Cells.Worksheet Sheet = Workbook.Worksheets[0];
            int RowIndex = 0;

            try
            {
                // Only row values are written; column names are not, so the first CSV line is the
                // first data row.
                foreach (DataRow Drow in ReportTable.Rows)
                {
                    for (int i = 0; i < ReportTable.Columns.Count; i++)
                    {
                        Sheet.Cells[RowIndex, i].PutValue(Drow[i]);
                    }
                    RowIndex++;
                }

                Workbook.Save(filepath, Aspose.Cells.SaveFormat.CSV);
            }
            catch(Exception ex)
            {
                // Rethrown with a fixed message and the original as the inner exception; the
                // calling export's catch logs the message.
                throw new Exception("Unable to export CSV at this time.", ex);
            }
        }
        
        /// <summary>
        /// Loads a CSV through Aspose.Cells and copies cells by position into 21 fixed-named text
        /// columns, trimming each value. Reading starts at row 0 and stops at the first row whose
        /// 21 cells are all blank, so rows after a blank line are not loaded and any extra columns
        /// are ignored.
        /// </summary>
        private DataTable ReadPropertyImportFile(string filepath)
        {
            try
            {
                AsposeCellsWrapper wrapper = new AsposeCellsWrapper();
                wrapper.SetLicense();

                DataTable ImportFile = new DataTable();
                ImportFile.Columns.Add("PRUSRCDE");
                ImportFile.Columns.Add("HOUSENO");
                ImportFile.Columns.Add("ADDR1");
                ImportFile.Columns.Add("ADDR2");
                ImportFile.Columns.Add("ADDR3");
                ImportFile.Columns.Add("POSTCODE");
                ImportFile.Columns.Add("WARDDCDE");
                ImportFile.Columns.Add("PRCLSDSC");
                ImportFile.Columns.Add("ARECDE06");
                ImportFile.Columns.Add("PRTYEDS");
                ImportFile.Columns.Add("AGE");
                ImportFile.Columns.Add("FLATBLK");
                ImportFile.Columns.Add("BLKREF");
                ImportFile.Columns.Add("BEDROOMS");
                ImportFile.Columns.Add("PRSEQNO");
                ImportFile.Columns.Add("TENTITLE");
                ImportFile.Columns.Add("TENINT");
                ImportFile.Columns.Add("TSURNAME");
                ImportFile.Columns.Add("SCHEME");
                ImportFile.Columns.Add("TENURE");
                ImportFile.Columns.Add("STRCODE");

                Aspose.Cells.LoadOptions loadOptions = new Aspose.Cells.LoadOptions(Aspose.Cells.LoadFormat.CSV);
                Aspose.Cells.Workbook Workbook = new Aspose.Cells.Workbook(filepath, loadOptions);
                Aspose.Cells.Worksheet Sheet = Workbook.Worksheets[0];

                int i = 0;
                bool breakLoop = false;
                while (breakLoop == false)
                {
                    DataRow Drow = ImportFile.NewRow();
                    bool emptyRow = true;
                    for (int j = 0; j < ImportFile.Columns.Count; j++)
                    {
                        // Null or missing cells become empty text after the ConvertAdapter
                        // conversion and Trim, which is what the blank-row test relies on.
                        string temp = ConvertAdapter.ToString(Sheet.Cells[i, j].Value).Trim();
                        Drow[j] = temp;
                        if (!string.IsNullOrEmpty(temp))
                        {
                            emptyRow = false;
                        }
                    }
                    // The all-blank row that ends the loop is not added.
                    if (emptyRow)
                    {
                        breakLoop = true;
                    }
                    else
                    {
                        ImportFile.Rows.Add(Drow);
                    }
                    i++;
                }

                return ImportFile;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            
        }

        /// <summary>
        /// Reads the mapping workbook into three columns (source column name, field type and target
        /// field name), using the same rule as the import readers: from row 0 up to the first
        /// all-blank row.
        /// </summary>
        private DataTable ReadMappingSpreadsheet(string filepath)
        {
            try
            {
                AsposeCellsWrapper wrapper = new AsposeCellsWrapper();
                wrapper.SetLicense();

                DataTable ImportFile = new DataTable();
                ImportFile.Columns.Add("Orchard Fieldname");
                ImportFile.Columns.Add("Lifespan Field Type");
                ImportFile.Columns.Add("Lifespan Fieldname");

                // Opened without CSV load options, unlike the two import files.
                Aspose.Cells.Workbook Workbook = new Aspose.Cells.Workbook(filepath);
                Aspose.Cells.Worksheet Sheet = Workbook.Worksheets[0];

                int i = 0;
                bool breakLoop = false;
                while (breakLoop == false)
                { 
                    DataRow Drow = ImportFile.NewRow();
                    bool emptyRow = true;
                    for (int j = 0; j < ImportFile.Columns.Count; j++)
                    {
                        string temp = ConvertAdapter.ToString(Sheet.Cells[i, j].Value).Trim();
                        Drow[j] = temp;
                        if (!string.IsNullOrEmpty(temp))
                        {
                            emptyRow = false;
                        }
                    }
                    if (emptyRow)
                    {
                        breakLoop = true;
                    }
                    else
                    {
                        ImportFile.Rows.Add(Drow);
                    }
                    i++;
                }

                return ImportFile;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Same reading rule as ReadPropertyImportFile, with three positional columns, for
        /// ImportPlannedMaintenance.
        /// </summary>
        private DataTable ReadMaintenanceImportFile(string filepath)
        {
            try
            {
                AsposeCellsWrapper wrapper = new AsposeCellsWrapper();
                wrapper.SetLicense();

                DataTable ImportFile = new DataTable();
                ImportFile.Columns.Add("UPRN");
                ImportFile.Columns.Add("Orchard Ref");
                ImportFile.Columns.Add("Renewal Year");

                Aspose.Cells.LoadOptions loadOptions = new Aspose.Cells.LoadOptions(Aspose.Cells.LoadFormat.CSV);
                Aspose.Cells.Workbook Workbook = new Aspose.Cells.Workbook(filepath, loadOptions);
                Aspose.Cells.Worksheet Sheet = Workbook.Worksheets[0];

                int i = 0;
                bool breakLoop = false;
                while (breakLoop == false)
                {
                    DataRow Drow = ImportFile.NewRow();
                    bool emptyRow = true;
                    for (int j = 0; j < ImportFile.Columns.Count; j++)
                    {
                        string temp = ConvertAdapter.ToString(Sheet.Cells[i, j].Value).Trim();
                        Drow[j] = temp;
                        if (!string.IsNullOrEmpty(temp))
                        {
                            emptyRow = false;
                        }
                    }
                    if (emptyRow)
                    {
                        breakLoop = true;
                    }
                    else
                    {
                        ImportFile.Rows.Add(Drow);
                    }
                    i++;
                }

                return ImportFile;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Selects mapping rows whose target name equals LifespanFieldname; the name goes through
        /// SqlHelpers.SafeSqlLiteral before it is placed in the Select filter. Takes the first
        /// match and returns the trimmed value of the source column it names. Returns null when no
        /// mapping row exists, which callers treat as blank. Throws when the named column is not in
        /// the import table, which aborts the caller's whole import.
        /// </summary>
        private string GetMappedFieldValue(string LifespanFieldname, DataRow row, DataTable mapping)
        {
            DataRow[] MapRow = mapping.Select("[Lifespan Fieldname] = '" + SqlHelpers.SafeSqlLiteral(LifespanFieldname) + "'");
            if (MapRow.Length == 0)
            {
                return null;
            }
            string OrchardFieldname = ConvertAdapter.ToString(MapRow[0]["Orchard Fieldname"]).Trim();
            if (!row.Table.Columns.Contains(OrchardFieldname))
            {
                throw new Exception("Import file is missing expected column for arcHouse fieldname '" + OrchardFieldname + "'");
            }

            return ConvertAdapter.ToString(row[OrchardFieldname]).Trim();
        }

        /// <summary>
        /// Finds the category of the given kind by name. When none exists, it creates one with only
        /// Name set and reads it back, so the caller gets the stored record whose Code goes onto
        /// the address. It runs on the caller's connection, so a new category is part of the import
        /// transaction.
        /// </summary>
        private LocationCategory GetOrCreateLocation(Utilities.LocationDescription Location, string LocationValue, SQLServer server)
        {
            AddressDao AddressDao = new AddressDao();

            LocationCategory Cat = AddressDao.SelectLocationCategory(Location, LocationValue, server);
            if (Cat == null)
            {
                Cat = new LocationCategory();
                Cat.Name = LocationValue;
                AddressDao.CreateLocationCategory(Location, Cat, server);

                Cat = AddressDao.SelectLocationCategory(Location, LocationValue, server);
            }

            return Cat;
        }

        /// <summary>
        /// Reads a text file line by line, splitting each line on every comma with no quote
        /// handling and trimming the fields. Columns named '0', '1' and so on are created from the
        /// first line's field count. A later line with fewer fields leaves its trailing cells
        /// empty, and one with more fields throws on the missing column index.
        /// </summary>
        private DataTable ImportCsv(string filepath)
        {
            StreamReader FileReader = null; 
            try
            {
                DataTable ImportFile = new DataTable();

                FileReader = new StreamReader(filepath);
 
                while(!FileReader.EndOfStream)
                {
                    string[] Fields = FileReader.ReadLine().Split(new char[]{','});
                    Fields = trimArrayStrings(Fields);
                    // Columns are created only once, when the table has none, so the first line
                    // fixes the column count.
                    if (ImportFile.Columns.Count == 0)
                    {
                        for (int i = 0; i < Fields.Length; i++)
                        {
                            ImportFile.Columns.Add(i.ToString());
                        }
                    }
                    ImportFile.Rows.Add(ImportFile.NewRow());

                    for (int i = 0; i < Fields.Length; i++)
                    {
                        ImportFile.Rows[ImportFile.Rows.Count - 1][i] = Fields[i];
                    }
                }

                return ImportFile;
            }
            catch(Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (FileReader != null)
                {
                    FileReader.Dispose();
                }
            }
        }

        /// <summary>
        /// Trims each element in place and returns the same array, so the caller's array is changed
        /// as well.
        /// </summary>
        private string[] trimArrayStrings(string[] stringArrayIn)
        {
            for (int i = 0; i < stringArrayIn.Length; i++)
            {
                stringArrayIn[i] = stringArrayIn[i].Trim();
            }
            return stringArrayIn;
        }
    }
}
