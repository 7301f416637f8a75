/*
 * Moves property address records between a delimited file and the survey database, in both
 * directions. Import runs in three steps that must come in order: the inherited ReadFileImportRows
 * fills ImportRows, ValidateImportRows checks each row and writes a log, and ImportIntoDatabase
 * writes the rows still marked valid inside one transaction. While writing, location names are
 * turned into codes, and missing names are inserted. Each written row also gets a history record.
 * Export builds one SQL select whose subqueries turn location codes back into names, limited by
 * the property code criterion given to the constructor. Inherited members such as ImportRows,
 * IsValid, HasWarnings and myWriter carry state between these steps.
 */
using System;
using System.IO;
using Lifespan.Core;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Import behaviour for the property address file layout. Reading rows, progress reporting, log
    /// viewing and export writing are called here but not defined in this class.
    /// </summary>
    public class AddressInterface : InterfaceFile
    {
        /// <summary>
        /// Passes all file settings to the base class. ValidateImportRows later attaches the
        /// PropertyAddress row schema set here to every row, before that row is validated.
        /// </summary>
        public AddressInterface(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType, string PropertyCodeInCriteria)
            : base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, PropertyCodeInCriteria)
        {
            ImportRowSchema = new RowSchema(Utilities.SurveyComponent.PropertyAddress);
            IgnoreActionDuringValidation = false;
        }

        /// <summary>
        /// Entry point for the import. If an exception is thrown at any stage, it is reported
        /// through HandleException and the operation is cancelled, so nothing propagates to the
        /// caller.
        /// </summary>
        public void Import()
        {
            try
            {
                UpdateProgress("Reading File...", false);
                ReadFileImportRows();
                ValidateImportRows();
                // ValidateImportRows sets IsValid to true once any row passes row-level checks and
                // never sets it back. This branch therefore stops a file in which no row reached
                // that point.
                if (!IsValid)
                {
                    Cancelled();
                    System.Windows.Forms.MessageBox.Show("File is completely invalid and cannot be imported, see log for details.", "Invalid File", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                    ViewLog();
                    return;
                }
                if (HasWarnings)
                {
                    System.Windows.Forms.MessageBox.Show("Some of the data may be abridged or not imported, see log for details.", "Invalid Rows", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
                    // With warnings, the user sees the log and the import continues only if that
                    // dialog returns OK. Any other result cancels before the database is touched.
                    if (ViewLog() != System.Windows.Forms.DialogResult.OK)
                    {
                        Cancelled();
                        return;
                    }
                }
                // Only rows whose IsValid flag survived validation are written. Rows rejected
                // during validation are skipped here without further messages.
                ImportIntoDatabase();
                System.Windows.Forms.MessageBox.Show("Done", "Import Completed!", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to import addresses through Generic Interface.", ex);
                Cancelled();
            }
        }

        /// <summary>
        /// Validates every row, then every field, then checks the UPRN against the database for the
        /// row's action. Each problem goes both to ValidationLog.txt and to the row's own
        /// ValidationMessages. Field errors and UPRN conflicts mark only that row invalid and set
        /// HasWarnings. They never clear the file-level IsValid.
        /// </summary>
        public void ValidateImportRows()
        {
            // One DAO and one server connection are shared by all the UPRN lookups in the loop
            // below.
            Data_Access_Objects.AddressDao _AddressDao = new Data_Access_Objects.AddressDao();
            Common.SQLServer server = Utilities.CreateSqlServer();
            try
            {
                // The log is opened with append set to false, so each validation run overwrites
                // the previous log in the application directory.
                myWriter = new System.IO.StreamWriter(System.IO.Path.Combine(Utilities.GetApplicationDirectory(), "ValidationLog.txt"), false);
                // lineCounter counts entries in ImportRows starting at 1. It is the number shown
                // in log messages and progress text.
                int lineCounter = 1;
                ResetProgress(ImportRows.Count, 1);
                foreach (DataFileRow row in ImportRows)
                {
                    UpdateProgress("Validating " + lineCounter + " / " + ImportRows.Count, true);
                    // The schema must be assigned before validateRow, because both row and field
                    // validation read it.
                    row.fileSchema = ImportRowSchema;
                    row.validateRow();
                    if (!row.IsValid)
                    {
                        myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ": " + row.ErrorMessage.ToString());
                        row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
                    }
                    else
                    {
                        // Set as soon as the row passes row-level validation, even if a field or
                        // UPRN check below then rejects this same row.
                        IsValid = true;
                        // i walks columnSchemas in step with DataFields. Field n gets column
                        // schema n, so both lists must have the same order.
                        int i = 0;
                        foreach (DataField f in row.DataFields)
                        {
                            f.Schema = (ColumnSchema)row.fileSchema.columnSchemas[i];
                            // Append rows validate every field. Other actions skip the five survey
                            // fields, which may then be left blank in the file. ImportIntoDatabase
                            // fills such blanks from the stored address.
                            if (row.Action == DataFileRow.DatabaseAction.Append)
                            {
                                f.validate();
                            }
                            else
                            {
                                if (!(f.Schema.Name == "SurveyDate" || f.Schema.Name == "ConsultantName" || f.Schema.Name == "SurveyorName" || f.Schema.Name == "SurveyType" || f.Schema.Name == "CloneType"))
                                {
                                    f.validate();
                                }
                            }
                            // A field error rejects the row but sets HasWarnings rather than
                            // clearing IsValid, so the user is warned instead of the whole file
                            // being refused.
                            if (!f.IsValid)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ". Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                row.IsValid = false;
                                HasWarnings = true;
                            }
                            // A field warning leaves the row valid. The text logged comes from the
                            // same ErrorMessage used for errors.
                            if (f.HasWarnings)
                            {
                                myWriter.WriteLine("WARNING - Line " + lineCounter + ". Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("WARNING - Column " + f.Schema.Name + ": " + f.ErrorMessage.ToString());
                                HasWarnings = true;
                            }
                            i++;
                        }
                        // The UPRN is read here by position (index 8) but read by the name "UPRN"
                        // during import, so the schema must place UPRN ninth. Append fails when
                        // the UPRN already exists. Update and Delete fail when it does not. This
                        // check runs even if a field check above has already rejected the row.
                        if (row.Action == DataFileRow.DatabaseAction.Append)
                        {
                            if (_AddressDao.SelectAddress(((DataField)row.DataFields[8]).Data, server) != null)
                            {//That means that the Address UPRN exists in the database already.
                                HasWarnings = true;
                                row.IsValid = false;
                                myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ". " + row.Action.ToString() + " impossible as UPRN already exists exist in database.");
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. " + row.Action.ToString() + " impossible as UPRN already exists in database.");
                            }
                        }
                        else
                        {
                            if (_AddressDao.SelectAddress(((DataField)row.DataFields[8]).Data, server) == null)
                            {
                                HasWarnings = true;
                                row.IsValid = false;
                                myWriter.WriteLine("ERROR - Cannot Import Line " + lineCounter + ". " + row.Action.ToString() + " impossible as UPRN does not exist in database.");
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line.  " + row.Action.ToString() + " impossible as UPRN does not exist in database.");
                            }
                        }
                    }
                    lineCounter++;
                }
                // The writer is closed here on the normal path. ViewLog is called only after this
                // method returns.
                myWriter.Close();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Writes every valid row inside a single transaction. If any exception occurs, every row
        /// is rolled back, including location names inserted by findLocationCode, and the exception
        /// is rethrown to Import. The commit happens only after the last row.
        /// </summary>
        public void ImportIntoDatabase()
        {
            ResetProgress(ImportRows.Count, 1);
            Common.SQLServer server = Utilities.CreateSqlServer();
            Data_Access_Objects.AddressDao _AddressDao = new Data_Access_Objects.AddressDao();

            try
            {
                server.BeginTransaction();
                // Read once per import. Every address written below gets this same DETR archetype
                // code, whatever its action.
                int cloneDetrArchetypeCode = _AddressDao.GetDefaultDetrArchetypeCode(server);

                int i = 1;
                foreach (DataFileRow row in ImportRows)
                {
                    UpdateProgress("Importing " + i + " / " + ImportRows.Count, true);
                    i++;

                    if (row.IsValid)
                    {
                        Transfer_Objects.Address address = new Transfer_Objects.Address();
                        address.UPRN = Common.ConvertAdapter.ToString(row.GetDataField("UPRN").Data);
                        address.Address1 = Common.ConvertAdapter.ToString(row.GetDataField("Address1").Data);
                        address.Address2 = Common.ConvertAdapter.ToString(row.GetDataField("Address2").Data);
                        address.Town = Common.ConvertAdapter.ToString(row.GetDataField("Town").Data);
                        address.County = Common.ConvertAdapter.ToString(row.GetDataField("County").Data);
                        address.Postcode = Common.ConvertAdapter.ToString(row.GetDataField("Postcode").Data);
                        // Location names are resolved to codes through findLocationCode. A name
                        // not yet in its table is inserted on the same transactional connection.
                        // Unlike the other fields, these use Data.ToString() directly.
                        address.DistrictCode = findLocationCode("District", row.GetDataField("DistrictName").Data.ToString(), server);
                        address.EstateCode = findLocationCode("Estate", row.GetDataField("EstateName").Data.ToString(), server);
                        address.ArchetypeCode = findLocationCode("Archetype", row.GetDataField("ArchetypeName").Data.ToString(), server);
                        address.BlockCode = findLocationCode("Block", row.GetDataField("BlockName").Data.ToString(), server);
                        address.Analysis1Code = findLocationCode("Analysis1", row.GetDataField("Analysis1Name").Data.ToString(), server);
                        address.Analysis2Code = findLocationCode("Analysis2", row.GetDataField("Analysis2Name").Data.ToString(), server);
                        address.Analysis3Code = findLocationCode("Analysis3", row.GetDataField("Analysis3Name").Data.ToString(), server);
                        address.Analysis4Code = findLocationCode("Analysis4", row.GetDataField("Analysis4Name").Data.ToString(), server);
                        address.CloneType = Common.ConvertAdapter.ToString(row.GetDataField("CloneType").Data);
                        address.SurveyType = Common.ConvertAdapter.ToString(row.GetDataField("SurveyType").Data);
                        address.SurveyorName = Common.ConvertAdapter.ToString(row.GetDataField("SurveyorName").Data);
                        address.ConsultantName = Common.ConvertAdapter.ToString(row.GetDataField("ConsultantName").Data);
                        address.SurveyDate = Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("SurveyDate").Data);
                        // Append starts with no clone source. For Update and Delete, the stored
                        // address for this UPRN is loaded. ClonedFromUPRN is never read from the
                        // file, so for these actions it is always copied from the stored record.
                        // Each blank survey field also falls back to the stored value. For
                        // example, a blank SurveyorName keeps the name already on file, and a
                        // missing SurveyDate keeps the stored date.
                        if (row.Action == DataFileRow.DatabaseAction.Append)
                        {
                            address.ClonedFromUPRN = string.Empty;
                        }
                        else
                        {
                            Transfer_Objects.Address cloneSourceAddress = _AddressDao.SelectAddress(row.GetDataField("UPRN").Data, server);
                            if (string.IsNullOrEmpty(address.ClonedFromUPRN)) address.ClonedFromUPRN = cloneSourceAddress.ClonedFromUPRN;
                            if (string.IsNullOrEmpty(address.CloneType)) address.CloneType = cloneSourceAddress.CloneType;
                            if (string.IsNullOrEmpty(address.SurveyType)) address.SurveyType = cloneSourceAddress.SurveyType;
                            if (string.IsNullOrEmpty(address.SurveyorName)) address.SurveyorName = cloneSourceAddress.SurveyorName;
                            if (string.IsNullOrEmpty(address.ConsultantName)) address.ConsultantName = cloneSourceAddress.ConsultantName;
                            if (!address.SurveyDate.HasValue) address.SurveyDate = cloneSourceAddress.SurveyDate;
                        }
                        address.DemolishedDate = Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("DemolishedDate").Data);
                        address.DemolishedProperty = Common.ConvertAdapter.ToBoolean(row.GetDataField("DemolishedProperty").Data);
                        address.LeaseExpiryDate = Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("LeaseExpiryDate").Data);
                        address.LeaseProperty = Common.ConvertAdapter.ToBoolean(row.GetDataField("LeaseProperty").Data);
                        address.SoldDate = Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("SoldDate").Data);
                        address.SoldProperty = Common.ConvertAdapter.ToBoolean(row.GetDataField("SoldProperty").Data);
                        address.TransferedProperty = Common.ConvertAdapter.ToBoolean(row.GetDataField("TransferredProperty").Data); ;
                        address.TransferedDate = Common.ConvertAdapter.ToNullableDateTime(row.GetDataField("TransferredDate").Data);
                        // The file has no columns for these flags, dates, rent and validation
                        // markers, so the address object carries fixed false, zero or null values
                        // for them whatever the action.
                        address.ExpiredProperty1 = false;
                        address.ExpiredDate1 = Common.ConvertAdapter.ToNullableDateTime(null);
                        address.ExpiredProperty2 = false;
                        address.ExpiredDate2 = Common.ConvertAdapter.ToNullableDateTime(null);
                        address.AddressList = false;
                        address.Marked = false;
                        address.Resurvey = false;
                        address.SurveyTemplate = false;
                        address.Rent = 0;
                        address.DetrArchetypeCode = cloneDetrArchetypeCode;
                        address.DataValidationOverride = false;
                        address.NoAccess = false;
                        address.Updated = false;
                        address.Validated = false;
                        address.Found = false;

                        //added for History 
                        Transfer_Objects.Address oldAddressInformation = _AddressDao.SelectAddress(address.UPRN, server);
                        // The old address snapshot taken just above is read before the insert,
                        // update or delete, so the history entry can compare the before and after
                        // states. For an appended UPRN there is normally no stored row to read.
                        Transfer_Objects.History history = new Transfer_Objects.History();
                        // Update and Delete look up the PropertyCode by UPRN before acting. Any
                        // action other than Update or Delete falls to default and creates a new
                        // address.
                        switch (row.Action)
                        {
                            case DataFileRow.DatabaseAction.Update:
                                {
                                    address.PropertyCode = _AddressDao.GetPropertyCode(row.GetDataField("UPRN").Data, server);
                                    _AddressDao.UpdateAddress(address, server);
                                    history.Action = "Update";
                                    history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "Edit Address";
                                    break;
                                }
                            case DataFileRow.DatabaseAction.Delete:
                                {
                                    address.PropertyCode = _AddressDao.GetPropertyCode(row.GetDataField("UPRN").Data, server);
                                    _AddressDao.DeleteAddress(address.PropertyCode, server);
                                    history.Action = "Delete";
                                    history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "Delete Address";
                                    break;
                                }
                            default:
                                {
                                    _AddressDao.CreateAddress(address, server);
                                    history.Action = "Append";
                                    history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "New Address";
                                    break;
                                }
                        }
                        // History fields shared by all actions. GetChangesAddress compares the
                        // pre-write snapshot with the address object built from the file.
                        history.TableName = "Surveys - Properties";
                        history.UPRN = row.GetDataField("UPRN").Data;
                        history.Address = address.FormattedAddress;
                        history.RecordDescription = string.Empty;
                        history.GetChangesAddress(oldAddressInformation, address);

                        // One history record is written per imported row, within the same
                        // transaction as the address change.
                        Data_Access_Objects.HistoryDao _HistoryDao = new Data_Access_Objects.HistoryDao();
                        _HistoryDao.CreateHistory(history, server);
                    }
                }
                // The commit comes only after all rows succeed. Cancelled is then called on this
                // success path too.
                server.CommitTransaction();
                Cancelled();
            }
            catch (Exception ex)
            {
                server.RollbackTransaction();
                throw ex;
            }
        }

        /// <summary>
        /// Export runs in a fixed order: build and run the query into export rows, write them to
        /// the file, then call Cancelled.
        /// </summary>
        public void Export()
        {
            UpdateProgress("Loading Data...", false);
            ReadDatabaseExportRows();
            WriteFileExportRows();
            Cancelled();
        }

        /// <summary>
        /// The column order here sets the export layout. It starts with eight location names, then
        /// UPRN and address parts, then the survey fields and property status fields. Dates are
        /// converted with SQL Server style 103 (dd/mm/yyyy). PropertyCodeInCriteria is appended
        /// verbatim after IN, so it must already be a parenthesised list, such as "(1, 2, 3)".
        /// </summary>
        private void ReadDatabaseExportRows()
        {
            System.Text.StringBuilder sql = new System.Text.StringBuilder();
            sql.Append("select ");
            sql.Append("(" + buildLocationSelectSqlStatement("District") + ") as District, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Estate") + ") as Estate, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Block") + ") as Block, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Archetype") + ") as Archetype, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Analysis1") + ") as Analysis1, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Analysis2") + ") as Analysis2, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Analysis3") + ") as Analysis3, ");
            sql.Append("(" + buildLocationSelectSqlStatement("Analysis4") + ") as Analysis4, ");
            sql.Append("UPRN, Address1, Address2, ");
            sql.Append("Town, County, Postcode, Convert(varchar, SurveyDate, 103), ConsultantName, SurveyorName, SurveyType, ");
            sql.Append("CloneType, LeaseProperty, Convert(varchar, LeaseExpiryDate, 103), SoldProperty, Convert(varchar, SoldDate, 103), ");
            sql.Append("DemolishedProperty, Convert(varchar, DemolishedDate, 103), TransferedProperty, Convert(varchar, TransferedDate, 103) ");
            // Build the From & Where Clauses
            sql.Append("from [Surveys - Properties] ");
            sql.Append("where [Surveys - Properties].[PropertyCode] IN " + PropertyCodeInCriteria);
            //Execute
            ReadDatabaseExportRows(sql.ToString());
        }

        /// <summary>
        /// Builds a correlated subquery that returns the location name for the current property
        /// row. For example, "District" gives select [DistrictName] from [Surveys - Districts]
        /// where [DistrictCode] = [Surveys - Properties].[DistrictCode]. Only the eight listed
        /// prefixes set a table name.
        /// </summary>
        private string buildLocationSelectSqlStatement(string locationPrefix)
        {
            string locationTableName = string.Empty;
            switch (locationPrefix)
            {
                case "District": locationTableName ="[Surveys - Districts]"; break;
                case "Estate": locationTableName = "[Surveys - Estates]"; break;
                case "Block": locationTableName = "[Surveys - Blocks]"; break;
                case "Archetype": locationTableName ="[Surveys - Archetypes]"; break;
                case "Analysis1": locationTableName ="[Surveys - Analysis 1]"; break;
                case "Analysis2": locationTableName ="[Surveys - Analysis 2]"; break;
                case "Analysis3": locationTableName ="[Surveys - Analysis 3]"; break;
                case "Analysis4": locationTableName = "[Surveys - Analysis 4]"; break;
            }
            return "select [" + locationPrefix + "Name] from " + locationTableName + " where [" + locationPrefix + "Code] = [Surveys - Properties].[" + locationPrefix + "Code]";
        }

        /// <summary>
        /// Looks up one location name by its numeric code. An unrecognised prefix falls back to the
        /// Districts table, but column names are still built from the prefix. The name is taken
        /// from the first column of the row that GetDataRow returns.
        /// </summary>
        private string getLocationName(long locationCode, string locationPrefix, Common.SQLServer server)
        {
            string locationTableName = string.Empty;
            switch (locationPrefix)
            {
                case "District": locationTableName = "[Surveys - Districts]"; break;
                case "Estate": locationTableName = "[Surveys - Estates]"; break;
                case "Block": locationTableName = "[Surveys - Blocks]"; break;
                case "Archetype": locationTableName = "[Surveys - Archetypes]"; break;
                case "Analysis1": locationTableName = "[Surveys - Analysis 1]"; break;
                case "Analysis2": locationTableName = "[Surveys - Analysis 2]"; break;
                case "Analysis3": locationTableName = "[Surveys - Analysis 3]"; break;
                case "Analysis4": locationTableName = "[Surveys - Analysis 4]"; break;
                default: locationTableName = "[Surveys - Districts]"; break;
            }
            string sql = "select [" + locationPrefix + "Name] from " + locationTableName + " where [" + locationPrefix + "Code] = " + locationCode;
            string locationName;
            try
            {
                locationName = server.GetDataRow(sql)[0].ToString();
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return locationName;
        }

        /// <summary>
        /// Returns the code for a location name, creating the location if it is missing. The name
        /// is escaped with SafeSqlLiteral before being placed inside quotes. Archetype rows are
        /// inserted without Latitude and Longitude, while the other tables get zero coordinates.
        /// All new rows get Default and Marked set to 0.
        /// </summary>
        private int findLocationCode(string locationPrefix, string locationName, Common.SQLServer server)
        {

            string insertSql = string.Empty;
            string tableName = string.Empty;
            string selectSql = string.Empty;
            switch (locationPrefix)
            {
                case "District": insertSql = "insert into [Surveys - Districts] (DistrictName, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Districts]"; break;
                case "Estate": insertSql = "insert into [Surveys - Estates] (EstateName, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Estates]"; break;
                case "Block": insertSql = "insert into [Surveys - Blocks] (BlockName, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Blocks]"; break;
                case "Archetype": insertSql = "insert into [Surveys - Archetypes] (ArchetypeName, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0)"; tableName = "[Surveys - Archetypes]"; break;
                case "Analysis1": insertSql = "insert into [Surveys - Analysis 1] (Analysis1Name, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Analysis 1]"; break;
                case "Analysis2": insertSql = "insert into [Surveys - Analysis 2] (Analysis2Name, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Analysis 2]"; break;
                case "Analysis3": insertSql = "insert into [Surveys - Analysis 3] (Analysis3Name, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Analysis 3]"; break;
                case "Analysis4": insertSql = "insert into [Surveys - Analysis 4] (Analysis4Name, Latitude, Longitude, [Default], Marked) values ('" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "', 0, 0, 0, 0)"; tableName = "[Surveys - Analysis 4]"; break;
            }
            selectSql = "select " + locationPrefix + "Code from " + tableName + " where " + locationPrefix + "Name = '" + Common.SqlHelpers.SafeSqlLiteral(locationName) + "'";
            int locationCode;
            try
            {
                System.Data.DataTable locationCodeTable = server.GetDataTable(selectSql);
                // Inserts only when no row matches and the name is non-empty, then selects again
                // to obtain the generated code. For example, an unknown estate "Park" is inserted
                // and its new EstateCode returned. An empty name with no match reaches Rows[0]
                // below and throws, and the caller rolls back the import.
                if (locationCodeTable.Rows.Count == 0 && locationName.Length > 0)
                {
                    server.Execute(insertSql);
                    locationCode = Convert.ToInt32(server.GetDataRow(selectSql)[0]);
                }
                else
                {
                    // When several rows share the name, the code from the first row returned is
                    // used.
                    locationCode = Convert.ToInt32(locationCodeTable.Rows[0][0].ToString());
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return locationCode;
        }

    }
}
