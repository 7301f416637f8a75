/*
 * Imports WHQS survey data from a delimited file into the database, and exports stored WHQS
 * surveys back to a file, building on the InterfaceFile base class. Import reads the rows and
 * validates them against the WHQS row schema, writing problems to ValidationLog.txt. It then asks
 * the user how to proceed and writes every row that is still valid inside one transaction.
 * Validation and import pass results through the base-class IsValid and HasWarnings flags and
 * through each row's own IsValid flag, so ValidateImportRows must run before ImportIntoDatabase.
 * Export runs a fixed-column query filtered by the property-code criteria and hands the result to
 * the base class for writing.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using Lifespan.Transfer_Objects;
using Lifespan.Core;

using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Business_Objects;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Supplies the WHQS-specific parts: the row schema, the validation rules, the mapping from row
    /// to survey and the export query. File reading, progress display, log viewing and export
    /// writing come from InterfaceFile.
    /// </summary>
    public class WhqsInterface : InterfaceFile
    {
        /// <summary>
        /// All arguments go unchanged to InterfaceFile; the only WHQS-specific work here is
        /// choosing the row schema and setting one validation flag.
        /// </summary>
        public WhqsInterface(
            string FilePath,
            string FieldSeparator,
            bool FirstRowContainsHeaders,
            FileType ImportFileType,
            string PropertyCodeInCriteria)
            : base(
            FilePath,
            FieldSeparator,
            FirstRowContainsHeaders,
            ImportFileType,
            PropertyCodeInCriteria)
        {
            // Validation gives this schema to every row and pairs its column schemas with the
            // row's fields by position, so the file's columns must follow the schema's column
            // order.
            ImportRowSchema = new RowSchema(Utilities.SurveyComponent.WHQS);
            // Set on the base class before any validation runs, so it applies to every WHQS file
            // this instance reads.
            IgnoreActionDuringValidation = true;
        } //end constructor

        /// <summary>
        /// Runs the whole import in order: read, validate, decide, write. The order matters because
        /// ValidateImportRows sets IsValid, HasWarnings and each row's IsValid, and the checks
        /// below and ImportIntoDatabase read them.
        /// </summary>
        public void Import()
        {
            // Fills ImportRows from the file given to the constructor; every later step works
            // through that list.
            ReadFileImportRows();
            ValidateImportRows();
            // ValidateImportRows sets IsValid to true when any row passes validateRow and never
            // sets it back to false. This branch is therefore reached only when IsValid was false
            // before validation and no row passed the row-level check.
            if (!IsValid)
            {  
                // The user is only informed here: whichever button is pressed, the import stops
                // once the log has been shown.
                MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                Cancelled();
                ViewLog();
                return;
            }
            else if (HasWarnings)
            {
                // HasWarnings is raised by field errors, field warnings and unknown UPRNs alike,
                // so any rejected or abridged row leads here and the user must accept the log
                // before anything is written.
                MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                // Only an OK result from the log viewer lets the import continue; any other result
                // cancels before the database is touched.
                DialogResult DR = ViewLog();
                if (DR != DialogResult.OK)
                {
                    Cancelled();
                    return;
                }
            }
           
            // Writes only rows whose IsValid flag is still true; rows rejected during validation
            // are skipped there without further messages.
            ImportIntoDatabase();
            MessageBox.Show("Done", "Import Completed!", MessageBoxButtons.OK, MessageBoxIcon.Information);

        } //end Import()

        /// <summary>
        /// Checks each row in three stages: the row-level check from the row schema, a check of
        /// each column, and a lookup confirming that the row's UPRN exists as an address. Each
        /// failure goes to ValidationLog.txt and to the row's ValidationMessages. Errors clear the
        /// row's IsValid flag so that ImportIntoDatabase skips the row, while warnings leave it
        /// importable.
        /// </summary>
        public void ValidateImportRows()
        {
            // One DAO and one server object serve every UPRN lookup in the loop, rather than new
            // ones being created for each row.
            AddressDao AD = new AddressDao();
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();

            try
            {
                // The second argument is false, so the log is overwritten on each validation run
                // and holds only this file's messages.
                myWriter = new StreamWriter(
                   Path.Combine(Utilities.GetApplicationDirectory(), "ValidationLog.txt"),
                   false);

                int rownumber = 1;
                ResetProgress(ImportRows.Count, 1);

                foreach (DataFileRow row in ImportRows)
                {

                    UpdateProgress("Validating " + rownumber.ToString() + " / " + ImportRows.Count.ToString(), true);
                    rownumber++;

                    // The schema must be attached before validateRow and before the column loop,
                    // because that loop reads its columnSchemas.
                    row.fileSchema = ImportRowSchema;
                    row.validateRow();
                     
                    //if the whole row is invalid, there is no point in checking each column
                    //log that the row is invalid
                    if (!row.IsValid)
                    {
                        //record the error
                        myWriter.WriteLine("ERROR - Cannot Import Line " + rownumber + ": " + row.ErrorMessage.ToString());
                        // continue skips both the column checks and the UPRN lookup, so a row that
                        // fails here gets exactly one error message.
                        row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
                        continue;
                    }

                    //the row is valid
                    IsValid = true;

                    //validate each column
                    int fieldCounter = 0;
                    // Fields and column schemas are paired by position through fieldCounter, so
                    // the fields must arrive in the same order as the schema's columns.
                    foreach (DataField field in row.DataFields)
                    {
                        //fetch column schema
                        field.Schema = (ColumnSchema)row.fileSchema.columnSchemas[fieldCounter];

                        //the cost fields have no schema rules, the import will fail if the value is wrong,
                        //or the calculation will deem the imported value invalid
                        if(!field.Schema.Name.Contains("Cost"))
                            field.validate();

                        //record the error
                            if (!field.IsValid)
                            {
                                // A field error makes the whole row unimportable, but the
                                // remaining fields are still checked, so one row can log several
                                // column errors. The error also raises HasWarnings, which makes
                                // Import ask the user before continuing.
                                myWriter.WriteLine("ERROR - Cannot Import Line " + rownumber + ". Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                row.IsValid = false;
                                HasWarnings = true;
                            }

                            //record all warnings
                            if (field.HasWarnings)
                            {
                                // Warnings reuse the field's ErrorMessage as their text and leave
                                // the row importable; a single field can log both an error and a
                                // warning.
                                myWriter.WriteLine("WARNING - Line " + rownumber + ". Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("WARNING - Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                HasWarnings = true;
                            }

                            // Incremented for every field, validated or not, so skipping the cost
                            // fields does not shift the pairing of fields with column schemas.
                            fieldCounter++;
                        }
                    //end checking each field in row

                    //check lifespan to see if it has that particular property
                    if (AD.SelectAddress(row.GetDataField("UPRN").Data, server) == null)
                    {
                        // This lookup also runs for rows that already failed a column check,
                        // because only row-level failures use continue. The UPRN field is found by
                        // column name here, not by position.
                        HasWarnings = true;
                        row.IsValid = false;
                        myWriter.WriteLine("ERROR - Cannot Import Line " + rownumber + ". Update impossible as UPRN does not exist in database.");
                        row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Update impossible as UPRN does not exist in database.");
                    }

                }
                //end looking for errors in rows

                myWriter.Close();

            }
            catch (Exception ex)
            {
                // The exception goes back to the caller, so Import stops before any message box or
                // database write.
                throw ex;
            }

        } //end ValidateImportRows()

        /// <summary>
        /// Turns each row that is still valid into a WHQS survey, replaces the property's stored
        /// survey with it and records one history entry per row. All rows share one transaction:
        /// either every valid row is saved or, on any exception, none are.
        /// </summary>
        public void ImportIntoDatabase()
        {
            ResetProgress(ImportRows.Count, 1);

            // Every DAO and business-object call below is given this server, the same object on
            // which the transaction is begun, committed or rolled back.
            SQLServer server = Lifespan.Core.Utilities.CreateSqlServer();

            WHQSDao WDao = new WHQSDao();
            AddressDao AD = new AddressDao();

            try
            {
                //start a transaction
                server.BeginTransaction();

                //now for each row pull the data back together and create a WHQS survey
                int rownumber = 1;

                foreach (DataFileRow row in ImportRows)
                {
                    UpdateProgress("Importing " + rownumber.ToString() + " / " + ImportRows.Count.ToString(), true);
                    rownumber++;

                    // Rows marked invalid during validation, including those with an unknown UPRN,
                    // are skipped without a message; only their progress step is shown.
                    if (row.IsValid)
                    {
                        // A fresh survey object is made for each row, and the code here fills it
                        // only from the file row and fixed values, not from the stored survey.
                        Lifespan.Transfer_Objects.Whqs WH = new Lifespan.Transfer_Objects.Whqs();

                        // Validation already confirmed this UPRN against the address data, so rows
                        // that reach this point are expected to resolve to a property code.
                        WH.PropertyCode = AD.GetPropertyCode(row.GetDataField("UPRN").Data, server);
                        WH.Updated = false;
                        WH.Comments = ConvertAdapter.ToString(row.GetDataField("Comments").Data);

                        WH.CompliantOverride = ConvertAdapter.ToBoolean(row.GetDataField("CompliantOverride").Data);
                        WH.CompliantOverrideReason = ConvertAdapter.ToString(row.GetDataField("CompliantOverrideReason").Data);

                        //append / update the attributes
                        WH.SurveyDate = ConvertAdapter.ToNullableDateTime(row.GetDataField("SurveyDate").Data);
                        // Each attribute class is copied as text by its column name; R2_7a and
                        // R3_10a sit beside their base attributes, matching the export query's
                        // order.
                        WH.R1_1Class = ConvertAdapter.ToString(row.GetDataField("R1_1Class").Data);
                        WH.R1_2Class = ConvertAdapter.ToString(row.GetDataField("R1_2Class").Data);
                        WH.R1_3Class = ConvertAdapter.ToString(row.GetDataField("R1_3Class").Data);
                        WH.R1_4Class = ConvertAdapter.ToString(row.GetDataField("R1_4Class").Data);
                        WH.R1_5Class = ConvertAdapter.ToString(row.GetDataField("R1_5Class").Data);
                        WH.R1_6Class = ConvertAdapter.ToString(row.GetDataField("R1_6Class").Data);
                        WH.R1_7Class = ConvertAdapter.ToString(row.GetDataField("R1_7Class").Data);
                        WH.R1_8Class = ConvertAdapter.ToString(row.GetDataField("R1_8Class").Data);
                        WH.R1_9Class = ConvertAdapter.ToString(row.GetDataField("R1_9Class").Data);
                        WH.R1_10Class = ConvertAdapter.ToString(row.GetDataField("R1_10Class").Data);
                        WH.R2_1Class = ConvertAdapter.ToString(row.GetDataField("R2_1Class").Data);
                        WH.R2_2Class = ConvertAdapter.ToString(row.GetDataField("R2_2Class").Data);
                        WH.R2_3Class = ConvertAdapter.ToString(row.GetDataField("R2_3Class").Data);
                        WH.R2_4Class = ConvertAdapter.ToString(row.GetDataField("R2_4Class").Data);
                        WH.R2_5Class = ConvertAdapter.ToString(row.GetDataField("R2_5Class").Data);
                        WH.R2_6Class = ConvertAdapter.ToString(row.GetDataField("R2_6Class").Data);
                        WH.R2_7Class = ConvertAdapter.ToString(row.GetDataField("R2_7Class").Data);
                        WH.R2_7aClass = ConvertAdapter.ToString(row.GetDataField("R2_7aClass").Data);
                        WH.R2_8Class = ConvertAdapter.ToString(row.GetDataField("R2_8Class").Data);
                        WH.R2_9Class = ConvertAdapter.ToString(row.GetDataField("R2_9Class").Data);
                        WH.R2_10Class = ConvertAdapter.ToString(row.GetDataField("R2_10Class").Data);
                        WH.R2_11Class = ConvertAdapter.ToString(row.GetDataField("R2_11Class").Data);
                        WH.R2_12Class = ConvertAdapter.ToString(row.GetDataField("R2_12Class").Data);
                        WH.R2_13Class = ConvertAdapter.ToString(row.GetDataField("R2_13Class").Data);
                        WH.R2_14Class = ConvertAdapter.ToString(row.GetDataField("R2_14Class").Data);
                        WH.R2_15Class = ConvertAdapter.ToString(row.GetDataField("R2_15Class").Data);
                        WH.R2_16Class = ConvertAdapter.ToString(row.GetDataField("R2_16Class").Data);
                        WH.R2_17Class = ConvertAdapter.ToString(row.GetDataField("R2_17Class").Data);
                        WH.R3_1Class = ConvertAdapter.ToString(row.GetDataField("R3_1Class").Data);
                        WH.R3_2Class = ConvertAdapter.ToString(row.GetDataField("R3_2Class").Data);
                        WH.R3_3Class = ConvertAdapter.ToString(row.GetDataField("R3_3Class").Data);
                        WH.R3_4Class = ConvertAdapter.ToString(row.GetDataField("R3_4Class").Data);
                        WH.R3_5Class = ConvertAdapter.ToString(row.GetDataField("R3_5Class").Data);
                        WH.R3_6Class = ConvertAdapter.ToString(row.GetDataField("R3_6Class").Data);
                        WH.R3_7Class = ConvertAdapter.ToString(row.GetDataField("R3_7Class").Data);
                        WH.R3_8Class = ConvertAdapter.ToString(row.GetDataField("R3_8Class").Data);
                        WH.R3_9Class = ConvertAdapter.ToString(row.GetDataField("R3_9Class").Data);
                        WH.R3_10Class = ConvertAdapter.ToString(row.GetDataField("R3_10Class").Data);
                        WH.R3_10aClass = ConvertAdapter.ToString(row.GetDataField("R3_10aClass").Data);
                        WH.R4_1Class = ConvertAdapter.ToString(row.GetDataField("R4_1Class").Data);
                        WH.R4_2Class = ConvertAdapter.ToString(row.GetDataField("R4_2Class").Data);
                        WH.R4_3Class = ConvertAdapter.ToString(row.GetDataField("R4_3Class").Data);
                        WH.R4_4Class = ConvertAdapter.ToString(row.GetDataField("R4_4Class").Data);
                        WH.R4_5Class = ConvertAdapter.ToString(row.GetDataField("R4_5Class").Data);
                        WH.R4_6Class = ConvertAdapter.ToString(row.GetDataField("R4_6Class").Data);
                        WH.R4_7Class = ConvertAdapter.ToString(row.GetDataField("R4_7Class").Data);
                        WH.R4_8Class = ConvertAdapter.ToString(row.GetDataField("R4_8Class").Data);
                        WH.R4_9Class = ConvertAdapter.ToString(row.GetDataField("R4_9Class").Data);
                        WH.R4_10Class = ConvertAdapter.ToString(row.GetDataField("R4_10Class").Data);
                        WH.R4_11Class = ConvertAdapter.ToString(row.GetDataField("R4_11Class").Data);
                        WH.R5_1Class = ConvertAdapter.ToString(row.GetDataField("R5_1Class").Data);
                        WH.R6_1Class = ConvertAdapter.ToString(row.GetDataField("R6_1Class").Data);
                        WH.R6_2Class = ConvertAdapter.ToString(row.GetDataField("R6_2Class").Data);
                        WH.R6_3Class = ConvertAdapter.ToString(row.GetDataField("R6_3Class").Data);
                        WH.R6_4Class = ConvertAdapter.ToString(row.GetDataField("R6_4Class").Data);
                        WH.R6_5Class = ConvertAdapter.ToString(row.GetDataField("R6_5Class").Data);
                        WH.R6_6Class = ConvertAdapter.ToString(row.GetDataField("R6_6Class").Data);
                        WH.R6_7Class = ConvertAdapter.ToString(row.GetDataField("R6_7Class").Data);
                        WH.R6_8Class = ConvertAdapter.ToString(row.GetDataField("R6_8Class").Data);
                        WH.R7_1Class = ConvertAdapter.ToString(row.GetDataField("R7_1Class").Data);
                        WH.R7_2Class = ConvertAdapter.ToString(row.GetDataField("R7_2Class").Data);
                        WH.R7_3Class = ConvertAdapter.ToString(row.GetDataField("R7_3Class").Data);
                        WH.R7_4Class = ConvertAdapter.ToString(row.GetDataField("R7_4Class").Data);
                        WH.R7_5Class = ConvertAdapter.ToString(row.GetDataField("R7_5Class").Data);
                        WH.R7_6Class = ConvertAdapter.ToString(row.GetDataField("R7_6Class").Data);
                        WH.R7_7Class = ConvertAdapter.ToString(row.GetDataField("R7_7Class").Data);
                        WH.R7_8Class = ConvertAdapter.ToString(row.GetDataField("R7_8Class").Data);
                        WH.R7_9Class = ConvertAdapter.ToString(row.GetDataField("R7_9Class").Data);

                        // Each cost keeps the file's text unless it reads WHQS Default Cost, in
                        // which case the stored default for that attribute is used instead. The
                        // first argument is the attribute name without the Cost suffix.
                        WH.R1_1Cost = DefaultEmptyWhqsCost("R1_1", row.GetDataField("R1_1Cost").Data, server);
                        WH.R1_2Cost = DefaultEmptyWhqsCost("R1_2", row.GetDataField("R1_2Cost").Data, server);
                        WH.R1_3Cost = DefaultEmptyWhqsCost("R1_3", row.GetDataField("R1_3Cost").Data, server);
                        WH.R1_4Cost = DefaultEmptyWhqsCost("R1_4", row.GetDataField("R1_4Cost").Data, server);
                        WH.R1_5Cost = DefaultEmptyWhqsCost("R1_5", row.GetDataField("R1_5Cost").Data, server);
                        WH.R1_6Cost = DefaultEmptyWhqsCost("R1_6", row.GetDataField("R1_6Cost").Data, server);
                        WH.R1_7Cost = DefaultEmptyWhqsCost("R1_7", row.GetDataField("R1_7Cost").Data, server);
                        WH.R1_8Cost = DefaultEmptyWhqsCost("R1_8", row.GetDataField("R1_8Cost").Data, server);
                        WH.R1_9Cost = DefaultEmptyWhqsCost("R1_9", row.GetDataField("R1_9Cost").Data, server);
                        WH.R1_10Cost = DefaultEmptyWhqsCost("R1_10", row.GetDataField("R1_10Cost").Data, server);
                        WH.R2_1Cost = DefaultEmptyWhqsCost("R2_1", row.GetDataField("R2_1Cost").Data, server);
                        WH.R2_2Cost = DefaultEmptyWhqsCost("R2_2", row.GetDataField("R2_2Cost").Data, server);
                        WH.R2_3Cost = DefaultEmptyWhqsCost("R2_3", row.GetDataField("R2_3Cost").Data, server);
                        WH.R2_4Cost = DefaultEmptyWhqsCost("R2_4", row.GetDataField("R2_4Cost").Data, server);
                        WH.R2_5Cost = DefaultEmptyWhqsCost("R2_5", row.GetDataField("R2_5Cost").Data, server);
                        WH.R2_6Cost = DefaultEmptyWhqsCost("R2_6", row.GetDataField("R2_6Cost").Data, server);
                        WH.R2_7Cost = DefaultEmptyWhqsCost("R2_7", row.GetDataField("R2_7Cost").Data, server);
                        WH.R2_7aCost = DefaultEmptyWhqsCost("R2_7a", row.GetDataField("R2_7aCost").Data, server);
                        WH.R2_8Cost = DefaultEmptyWhqsCost("R2_8", row.GetDataField("R2_8Cost").Data, server);
                        WH.R2_9Cost = DefaultEmptyWhqsCost("R2_9", row.GetDataField("R2_9Cost").Data, server);
                        WH.R2_10Cost = DefaultEmptyWhqsCost("R2_10", row.GetDataField("R2_10Cost").Data, server);
                        WH.R2_11Cost = DefaultEmptyWhqsCost("R2_11", row.GetDataField("R2_11Cost").Data, server);
                        WH.R2_12Cost = DefaultEmptyWhqsCost("R2_12", row.GetDataField("R2_12Cost").Data, server);
                        WH.R2_13Cost = DefaultEmptyWhqsCost("R2_13", row.GetDataField("R2_13Cost").Data, server);
                        WH.R2_14Cost = DefaultEmptyWhqsCost("R2_14", row.GetDataField("R2_14Cost").Data, server);
                        WH.R2_15Cost = DefaultEmptyWhqsCost("R2_15", row.GetDataField("R2_15Cost").Data, server);
                        WH.R2_16Cost = DefaultEmptyWhqsCost("R2_16", row.GetDataField("R2_16Cost").Data, server);
                        WH.R2_17Cost = DefaultEmptyWhqsCost("R2_17", row.GetDataField("R2_17Cost").Data, server);
                        WH.R3_1Cost = DefaultEmptyWhqsCost("R3_1", row.GetDataField("R3_1Cost").Data, server);
                        WH.R3_2Cost = DefaultEmptyWhqsCost("R3_2", row.GetDataField("R3_2Cost").Data, server);
                        WH.R3_3Cost = DefaultEmptyWhqsCost("R3_3", row.GetDataField("R3_3Cost").Data, server);
                        WH.R3_4Cost = DefaultEmptyWhqsCost("R3_4", row.GetDataField("R3_4Cost").Data, server);
                        WH.R3_5Cost = DefaultEmptyWhqsCost("R3_5", row.GetDataField("R3_5Cost").Data, server);
                        WH.R3_6Cost = DefaultEmptyWhqsCost("R3_6", row.GetDataField("R3_6Cost").Data, server);
                        WH.R3_7Cost = DefaultEmptyWhqsCost("R3_7", row.GetDataField("R3_7Cost").Data, server);
                        WH.R3_8Cost = DefaultEmptyWhqsCost("R3_8", row.GetDataField("R3_8Cost").Data, server);
                        WH.R3_9Cost = DefaultEmptyWhqsCost("R3_9", row.GetDataField("R3_9Cost").Data, server);
                        WH.R3_10Cost = DefaultEmptyWhqsCost("R3_10", row.GetDataField("R3_10Cost").Data, server);
                        WH.R3_10aCost = DefaultEmptyWhqsCost("R3_10a", row.GetDataField("R3_10aCost").Data, server);
                        WH.R4_1Cost = DefaultEmptyWhqsCost("R4_1", row.GetDataField("R4_1Cost").Data, server);
                        WH.R4_2Cost = DefaultEmptyWhqsCost("R4_2", row.GetDataField("R4_2Cost").Data, server);
                        WH.R4_3Cost = DefaultEmptyWhqsCost("R4_3", row.GetDataField("R4_3Cost").Data, server);
                        WH.R4_4Cost = DefaultEmptyWhqsCost("R4_4", row.GetDataField("R4_4Cost").Data, server);
                        WH.R4_5Cost = DefaultEmptyWhqsCost("R4_5", row.GetDataField("R4_5Cost").Data, server);
                        WH.R4_6Cost = DefaultEmptyWhqsCost("R4_6", row.GetDataField("R4_6Cost").Data, server);
                        WH.R4_7Cost = DefaultEmptyWhqsCost("R4_7", row.GetDataField("R4_7Cost").Data, server);
                        WH.R4_8Cost = DefaultEmptyWhqsCost("R4_8", row.GetDataField("R4_8Cost").Data, server);
                        WH.R4_9Cost = DefaultEmptyWhqsCost("R4_9", row.GetDataField("R4_9Cost").Data, server);
                        WH.R4_10Cost = DefaultEmptyWhqsCost("R4_10", row.GetDataField("R4_10Cost").Data, server);
                        WH.R4_11Cost = DefaultEmptyWhqsCost("R4_11", row.GetDataField("R4_11Cost").Data, server);
                        WH.R5_1Cost = DefaultEmptyWhqsCost("R5_1", row.GetDataField("R5_1Cost").Data, server);
                        WH.R6_1Cost = DefaultEmptyWhqsCost("R6_1", row.GetDataField("R6_1Cost").Data, server);
                        WH.R6_2Cost = DefaultEmptyWhqsCost("R6_2", row.GetDataField("R6_2Cost").Data, server);
                        WH.R6_3Cost = DefaultEmptyWhqsCost("R6_3", row.GetDataField("R6_3Cost").Data, server);
                        WH.R6_4Cost = DefaultEmptyWhqsCost("R6_4", row.GetDataField("R6_4Cost").Data, server);
                        WH.R6_5Cost = DefaultEmptyWhqsCost("R6_5", row.GetDataField("R6_5Cost").Data, server);
                        WH.R6_6Cost = DefaultEmptyWhqsCost("R6_6", row.GetDataField("R6_6Cost").Data, server);
                        WH.R6_7Cost = DefaultEmptyWhqsCost("R6_7", row.GetDataField("R6_7Cost").Data, server);
                        WH.R6_8Cost = DefaultEmptyWhqsCost("R6_8", row.GetDataField("R6_8Cost").Data, server);
                        WH.R7_1Cost = DefaultEmptyWhqsCost("R7_1", row.GetDataField("R7_1Cost").Data, server);
                        WH.R7_2Cost = DefaultEmptyWhqsCost("R7_2", row.GetDataField("R7_2Cost").Data, server);
                        WH.R7_3Cost = DefaultEmptyWhqsCost("R7_3", row.GetDataField("R7_3Cost").Data, server);
                        WH.R7_4Cost = DefaultEmptyWhqsCost("R7_4", row.GetDataField("R7_4Cost").Data, server);
                        WH.R7_5Cost = DefaultEmptyWhqsCost("R7_5", row.GetDataField("R7_5Cost").Data, server);
                        WH.R7_6Cost = DefaultEmptyWhqsCost("R7_6", row.GetDataField("R7_6Cost").Data, server);
                        WH.R7_7Cost = DefaultEmptyWhqsCost("R7_7", row.GetDataField("R7_7Cost").Data, server);
                        WH.R7_8Cost = DefaultEmptyWhqsCost("R7_8", row.GetDataField("R7_8Cost").Data, server);
                        WH.R7_9Cost = DefaultEmptyWhqsCost("R7_9", row.GetDataField("R7_9Cost").Data, server);

                        // Every per-attribute override flag is cleared, so no override on the
                        // stored survey survives once the import replaces it.
                        WH.R1_1Override = false;
                        WH.R1_2Override = false;
                        WH.R1_3Override = false;
                        WH.R1_4Override = false;
                        WH.R1_5Override = false;
                        WH.R1_6Override = false;
                        WH.R1_7Override = false;
                        WH.R1_8Override = false;
                        WH.R1_9Override = false;
                        WH.R1_10Override = false;
                        WH.R2_1Override = false;
                        WH.R2_2Override = false;
                        WH.R2_3Override = false;
                        WH.R2_4Override = false;
                        WH.R2_5Override = false;
                        WH.R2_6Override = false;
                        WH.R2_7Override = false;
                        WH.R2_7aOverride = false;
                        WH.R2_8Override = false;
                        WH.R2_9Override = false;
                        WH.R2_10Override = false;
                        WH.R2_11Override = false;
                        WH.R2_12Override = false;
                        WH.R2_13Override = false;
                        WH.R2_14Override = false;
                        WH.R2_15Override = false;
                        WH.R2_16Override = false;
                        WH.R2_17Override = false;
                        WH.R3_1Override = false;
                        WH.R3_2Override = false;
                        WH.R3_3Override = false;
                        WH.R3_4Override = false;
                        WH.R3_5Override = false;
                        WH.R3_6Override = false;
                        WH.R3_7Override = false;
                        WH.R3_8Override = false;
                        WH.R3_9Override = false;
                        WH.R3_10Override = false;
                        WH.R3_10aOverride = false;
                        WH.R4_1Override = false;
                        WH.R4_2Override = false;
                        WH.R4_3Override = false;
                        WH.R4_4Override = false;
                        WH.R4_5Override = false;
                        WH.R4_6Override = false;
                        WH.R4_7Override = false;
                        WH.R4_8Override = false;
                        WH.R4_9Override = false;
                        WH.R4_10Override = false;
                        WH.R4_11Override = false;
                        WH.R5_1Override = false;
                        WH.R6_1Override = false;
                        WH.R6_2Override = false;
                        WH.R6_3Override = false;
                        WH.R6_4Override = false;
                        WH.R6_5Override = false;
                        WH.R6_6Override = false;
                        WH.R6_7Override = false;
                        WH.R6_8Override = false;
                        WH.R7_1Override = false;
                        WH.R7_2Override = false;
                        WH.R7_3Override = false;
                        WH.R7_4Override = false;
                        WH.R7_5Override = false;
                        WH.R7_6Override = false;
                        WH.R7_7Override = false;
                        WH.R7_8Override = false;
                        WH.R7_9Override = false;

                        //fetch the existing survey, if any
                        Lifespan.Transfer_Objects.Whqs oldWHQS = WDao.SelectWhqs(WH.PropertyCode, server);
                        WhqsBusObj BO = new WhqsBusObj();

                        // Both calls return the survey to keep, so WH is reassigned each time. The
                        // expansion runs before the assessment, which therefore works on the
                        // expanded survey.
                        WH = BO.ExpandLifesurveyToLifespan(WH, server);
                        WH = BO.CalculateWhqsAssessment(WH, server, false);

                        // The old survey has already been read above. Reading it after this delete
                        // would return nothing, so every row would look like an Append and the
                        // history would lose the previous values. Deleting and then creating
                        // replaces the stored survey completely.
                        WDao.DeleteWhqs(WH.PropertyCode, server);
                        WDao.CreateWhqs(WH, server);


                        //create the logging object
                        Lifespan.Transfer_Objects.History HI = new Lifespan.Transfer_Objects.History();

                        //is it an append or an update
                        if (oldWHQS == null)
                        {
                            // No stored survey for the property means an Append; otherwise the row
                            // is an Update, and the two cases write different procedure names to
                            // the history.
                            HI.Action = "Append";
                            HI.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "New WHQS";
                        }
                        else
                        {
                            HI.Action = "Update";
                            HI.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "Edit HQS";
                        }

                        HI.TableName = "Surveys - WHQS";
                        HI.UPRN = row.GetDataField("UPRN").Data;
                        HI.Address = AD.GetAddress(WH.PropertyCode, server);
                        HI.RecordDescription = string.Empty;
                        // Compares the stored survey with the new one to record the changes; for
                        // an Append, oldWHQS is null here.
                        HI.GetChangesWhqs(oldWHQS, WH);

                        HistoryDao HD = new HistoryDao();
                        HD.CreateHistory(HI, server);

                    } //end if row is valid
                }

                //commit the transaction
                server.CommitTransaction();

                // Called after a successful commit, just as on the cancelled paths in Import.
                Cancelled();

            }  //end try
            catch (Exception ex)
            {
                // Undoes every row written so far and then passes the exception on, so a failure
                // in any row leaves the database as it was before the import began.
                server.RollbackTransaction();
                throw ex;
            }

        } //end ImportIntoDatabase()

        /// <summary>
        /// Resolves one cost value from the file. The text WHQS Default Cost is replaced by the
        /// stored default for the attribute; any other text, including empty, is returned
        /// unchanged. A database lookup happens only in the default case.
        /// </summary>
        private string DefaultEmptyWhqsCost(string fieldname, string cost, SQLServer server)
        {
            // R2_7a and R3_10a use the cost rows of R2_7 and R3_10. For example, ("R3_10a", "WHQS
            // Default Cost") looks up AttributeFieldname R3_10.
            if(fieldname == "R2_7a")
                fieldname = "R2_7";
            if (fieldname == "R3_10a")
                fieldname = "R3_10";

            // Case is ignored, so "whqs default cost" also triggers the lookup.
            if (string.Equals(cost, "WHQS Default Cost", StringComparison.InvariantCultureIgnoreCase))
            {
                // fieldname goes through SqlHelpers.SafeSqlLiteral before it is placed inside the
                // quoted literal. DR[0] is the Cost column, turned into text because the survey's
                // cost properties take the same strings as values read from the file.
                DataRow DR = server.GetDataRow("select [Cost] from [WHQS - COSTS] where [AttributeFieldname] = '" + SqlHelpers.SafeSqlLiteral(fieldname) + "'");
                return DR[0].ToString();
            }
            else
                return cost;
        }

        /// <summary>
        /// Reads the matching surveys into the export rows, then writes them out; the read must
        /// come first because WriteFileExportRows writes what it filled.
        /// </summary>
        public void Export()
        {
            ReadDatabaseExportRows();
            WriteFileExportRows();
            MessageBox.Show("Done!");
        } //end Export()

        /// <summary>
        /// Builds the export query and passes it to the base-class overload, which fills the export
        /// rows. Only properties in PropertyCodeInCriteria that have a stored WHQS survey are
        /// returned, because of the inner join.
        /// </summary>
        protected void ReadDatabaseExportRows()
        {
            // Column order here sets the column order of the exported rows: UPRN, survey date,
            // comments and the two compliance override columns, then every class and every cost in
            // the attribute order the import uses. The class block ends with a comma and the cost
            // block starts without one, so edits at that boundary must keep exactly one separator.
            // Per-attribute override columns are not selected.
            string Query = 
                "select "
                + "[UPRN]"
                + ",[Surveys - WHQS].[SurveyDate]"
                + ",[Surveys - WHQS].[Comments]"
                + ",[CompliantOverride]"
                + ",[CompliantOverrideReason]"

                + ",[R1_1Class]" + ",[R1_2Class]" + ",[R1_3Class]" + ",[R1_4Class]" + ",[R1_5Class]" + ",[R1_6Class]" + ",[R1_7Class]" + ",[R1_8Class]" + ",[R1_9Class]" + ",[R1_10Class]" 
                + ",[R2_1Class]" + ",[R2_2Class]" + ",[R2_3Class]" + ",[R2_4Class]" + ",[R2_5Class]" + ",[R2_6Class]" + ",[R2_7Class]" + ",[R2_7aClass]" + ",[R2_8Class]" + ",[R2_9Class]"
                + ",[R2_10Class]" + ",[R2_11Class]" + ",[R2_12Class]" + ",[R2_13Class]" + ",[R2_14Class]" + ",[R2_15Class]" + ",[R2_16Class]" + ",[R2_17Class]"
                + ",[R3_1Class]" + ",[R3_2Class]" + ",[R3_3Class]" + ",[R3_4Class]" + ",[R3_5Class]" + ",[R3_6Class]" + ",[R3_7Class]" + ",[R3_8Class]" + ",[R3_9Class]" + ",[R3_10Class]" + ",[R3_10aClass]"
                + ",[R4_1Class]" + ",[R4_2Class]" + ",[R4_3Class]" + ",[R4_4Class]" + ",[R4_5Class]" + ",[R4_6Class]" + ",[R4_7Class]" + ",[R4_8Class]" + ",[R4_9Class]" + ",[R4_10Class]" + ",[R4_11Class]" 
                + ",[R5_1Class]" + ",[R6_1Class]" + ",[R6_2Class]" + ",[R6_3Class]" + ",[R6_4Class]" + ",[R6_5Class]" + ",[R6_6Class]" + ",[R6_7Class]" + ",[R6_8Class]"
                + ",[R7_1Class]" + ",[R7_2Class]" + ",[R7_3Class]" + ",[R7_4Class]" + ",[R7_5Class]" + ",[R7_6Class]" + ",[R7_7Class]" + ",[R7_8Class]" + ",[R7_9Class],"

                + "[R1_1Cost]"
                + ",[R1_2Cost]"
                + ",[R1_3Cost]"
                + ",[R1_4Cost]"
                + ",[R1_5Cost]"
                + ",[R1_6Cost]"
                + ",[R1_7Cost]"
                + ",[R1_8Cost]"
                + ",[R1_9Cost]"
                + ",[R1_10Cost]"
                + ",[R2_1Cost]"
                + ",[R2_2Cost]"
                + ",[R2_3Cost]"
                + ",[R2_4Cost]"
                + ",[R2_5Cost]"
                + ",[R2_6Cost]"
                + ",[R2_7Cost]"
                + ",[R2_7aCost]"
                + ",[R2_8Cost]"
                + ",[R2_9Cost]"
                + ",[R2_10Cost]"
                + ",[R2_11Cost]"
                + ",[R2_12Cost]"
                + ",[R2_13Cost]"
                + ",[R2_14Cost]"
                + ",[R2_15Cost]"
                + ",[R2_16Cost]"
                + ",[R2_17Cost]"
                + ",[R3_1Cost]"
                + ",[R3_2Cost]"
                + ",[R3_3Cost]"
                + ",[R3_4Cost]"
                + ",[R3_5Cost]"
                + ",[R3_6Cost]"
                + ",[R3_7Cost]"
                + ",[R3_8Cost]"
                + ",[R3_9Cost]"
                + ",[R3_10Cost]"
                + ",[R3_10aCost]"
                + ",[R4_1Cost]"
                + ",[R4_2Cost]"
                + ",[R4_3Cost]"
                + ",[R4_4Cost]"
                + ",[R4_5Cost]"
                + ",[R4_6Cost]"
                + ",[R4_7Cost]"
                + ",[R4_8Cost]"
                + ",[R4_9Cost]"
                + ",[R4_10Cost]"
                + ",[R4_11Cost]"
                + ",[R5_1Cost]"
                + ",[R6_1Cost]"
                + ",[R6_2Cost]"
                + ",[R6_3Cost]"
                + ",[R6_4Cost]"
                + ",[R6_5Cost]"
                + ",[R6_6Cost]"
                + ",[R6_7Cost]"
                + ",[R6_8Cost]"
                + ",[R7_1Cost]"
                + ",[R7_2Cost]"
                + ",[R7_3Cost]"
                + ",[R7_4Cost]"
                + ",[R7_5Cost]"
                + ",[R7_6Cost]"
                + ",[R7_7Cost]"
                + ",[R7_8Cost]"
                + ",[R7_9Cost]"

                + " from [Surveys - WHQS]"
                + " inner join [Surveys - Properties]"
                + " on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode]"
                + " where [Surveys - Properties].[PropertyCode] IN " + this.PropertyCodeInCriteria;

             // PropertyCodeInCriteria is added directly after IN, so it must already be a complete
             // bracketed list of property codes.
             ReadDatabaseExportRows(Query);

        } //end ReadDatabaseExportRows()

    }
}
