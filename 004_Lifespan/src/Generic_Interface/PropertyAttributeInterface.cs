/*
 * Imports property attribute rows from a delimited file into the survey database, and exports them
 * back out. Import reads the file rows, then ValidateImportRows checks each row against the
 * property-attributes schema and the database lookups and writes a log. Depending on the outcome,
 * the user sees the log and the import either stops or goes on to ImportIntoDatabase.
 * ImportIntoDatabase writes every row still marked valid inside one transaction, replacing any
 * existing attribute and recording history. IsValid, HasWarnings, ImportRows and myWriter are
 * inherited state shared by these steps, so ValidateImportRows must follow ReadFileImportRows and
 * precede ImportIntoDatabase.
 */
using System;
using System.IO;

using Lifespan.Common;
using Lifespan.Core;

using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using System.Windows.Forms;

namespace Lifespan.Generic_Interface
{
    public class PropertyAttributeInterface : InterfaceFile
    {

        /// <summary>
        /// Passes the file settings to the base class, then fixes the row schema used later when
        /// each row's schema is assigned during validation.
        /// </summary>
        public PropertyAttributeInterface(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType, string PropertyCodeInCriteria)
            : base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, PropertyCodeInCriteria)
        {
            ImportRowSchema = new RowSchema(Utilities.SurveyComponent.PropertyAttributes);
            IgnoreActionDuringValidation = true;//We don't need to worry about whether attributes already exist as they can be overwrote
        }

        /// <summary>
        /// Runs read, validate, then write in that order; the interface-level IsValid checked below
        /// is set by ValidateImportRows once any row passes its row-level check.
        /// </summary>
        public void Import()
        {
            ReadFileImportRows();
            ValidateImportRows();

            if (this.IsValid == false)
            {
                // The Yes/No answer is not read: after the log is shown the import always stops
                // here.
                MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                Cancelled();
                ViewLog();
                return;
            }
            else if (this.HasWarnings)
            {
                MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                // Only an OK result from the log viewer lets the import continue; any other result
                // cancels before anything is written.
                if (ViewLog() != DialogResult.OK)
                {
                    Cancelled();
                    return;
                }
            }

            // Rows marked invalid during validation are skipped inside this call.
            ImportIntoDatabase();
            MessageBox.Show("Done", "Import Completed!", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public void ImportIntoDatabase()
        {
            ResetProgress(ImportRows.Count, 1);

            SQLServer sqlSurveyDb = Utilities.CreateSqlServer();

            PropertyAttributeDao propertyAttributeDao = new PropertyAttributeDao();
            LookupPropertyAttributeDao lookupPropertyAttributeDao = new LookupPropertyAttributeDao();
            LookupPropertyValueDao lookupPropertyValueDao = new LookupPropertyValueDao();
            AddressDao addressDao = new AddressDao();
            HistoryDao historyDao = new HistoryDao();

            try
            {
                // One transaction covers all rows, so a failure on any row rolls back every row
                // written before it.
                sqlSurveyDb.BeginTransaction();
                int valueCode;


                int intRowTally = 1;

                foreach (DataFileRow dataFileRow in this.ImportRows)
                {
                    // The tally is shown before it is incremented, so the first row reports
                    // "Importing 1 / N".
                    UpdateProgress("Importing " + intRowTally + " / " + ImportRows.Count, true);
                    intRowTally++;
                    if (dataFileRow.IsValid)
                    {
                        // Validation rejected rows whose attribute is missing from the lookup, so
                        // only rows with a known attribute reach this point.
                        LookupPropertyAttribute lookupAttr = lookupPropertyAttributeDao.SelectLookupPropertyAttribute(dataFileRow.GetDataField("Attribute").Data, sqlSurveyDb);
                        // List-type attributes store the code of the matching lookup value, e.g. a
                        // value found with ValueCode 5 stores 5; free-text attributes, and list
                        // values with no match, store 0.
                        if (lookupAttr.ValueList)
                        {
                            LookupPropertyValue lookupVal = lookupPropertyValueDao.SelectLookupPropertyValue(lookupAttr.AttributeCode, dataFileRow.GetDataField("Value").Data, sqlSurveyDb);

                            if (lookupVal == null)
                            {
                                valueCode = 0;
                            }
                            else
                            {
                                valueCode = lookupVal.ValueCode;
                            }

                        }
                        else
                        {
                            valueCode = 0;
                        }

                        PropertyAttribute newHeadline = new PropertyAttribute();
                        newHeadline.Attribute = dataFileRow.GetDataField("Attribute").Data;
                        newHeadline.MenuOrder = ConvertAdapter.ToInt16(lookupAttr.MenuOrder);
                        // The property code is resolved from the row's UPRN, which validation
                        // required to exist in the address table.
                        newHeadline.PropertyCode = addressDao.GetPropertyCode(dataFileRow.GetDataField("UPRN").Data, sqlSurveyDb);
                        newHeadline.Updated = false;
                        newHeadline.Value = dataFileRow.GetDataField("Value").Data;
                        newHeadline.ValueCode = ConvertAdapter.ToInt32(valueCode);

                        // Any existing attribute with the same name on this property is deleted by
                        // its AttributeCode before the insert, so the new row takes its place
                        // instead of sitting beside it.
                        PropertyAttribute oldHeadline = propertyAttributeDao.SelectPropertyAttribute(newHeadline.PropertyCode, dataFileRow.GetDataField("Attribute").Data, sqlSurveyDb);
                        if (oldHeadline != null) { propertyAttributeDao.DeletePropertyAttribute(oldHeadline.AttributeCode, sqlSurveyDb); }

                        propertyAttributeDao.CreatePropertyAttribute(newHeadline, sqlSurveyDb);

                        History history = new History();
                        // Whether an old attribute was found decides if history records an Append
                        // or an Update.
                        if (oldHeadline == null)
                        {
                            history.Action = "Append";
                            history.ProcedureName = "Generic Import Property Surveys" + Environment.NewLine + "New Property Attribute";
                        }
                        else
                        {
                            history.Action = "Update";
                            history.ProcedureName = "Generic Import Property Surveys" + Environment.NewLine + "Edit Property Attribute";
                        }

                        history.TableName = "Surveys - Property Attributes";
                        history.UPRN = ConvertAdapter.ToString(dataFileRow.GetDataField("UPRN").Data);
                        history.Address = addressDao.GetAddress(newHeadline.PropertyCode, sqlSurveyDb);

                        history.RecordDescription = string.Empty;
                        // Receives the old attribute, which is null for an Append, together with
                        // the new one, so history.GetChangesPropertyAttribute can work out the
                        // recorded changes.
                        history.GetChangesPropertyAttribute(oldHeadline, newHeadline);
                        historyDao.CreateHistory(history, sqlSurveyDb);
                    }
                }

                sqlSurveyDb.CommitTransaction();

                // Cancelled is called here after a successful commit as well as on the abandon
                // paths in Import.
                this.Cancelled();
            }
            catch (Exception e)
            {
                // The transaction is rolled back before the exception is rethrown to the caller.
                sqlSurveyDb.RollbackTransaction();
                throw e;
            }
        }

        /// <summary>
        /// Checks each row in turn: row-level schema validation first, then each field, then UPRN
        /// existence, attribute lookup and, for list attributes, value lookup. Any of these
        /// failures marks the row invalid and sets HasWarnings.
        /// </summary>
        public void ValidateImportRows()
        {
            AddressDao addressdao = new AddressDao();
            LookupPropertyAttributeDao lookupPropertyAttributeDao = new LookupPropertyAttributeDao();
            LookupPropertyValueDao lookupPropertyValueDao = new LookupPropertyValueDao();

            SQLServer sqlSurveyDb = Utilities.CreateSqlServer();
            try
            {
                // Passing false overwrites any earlier ValidationLog.txt rather than appending to
                // it.
                myWriter = new StreamWriter(Path.Combine(Utilities.GetApplicationDirectory(), "ValidationLog.txt"), false);
                int counter = 1;
                this.ResetProgress(this.ImportRows.Count, 1);

                

                foreach (DataFileRow row in ImportRows)
                {
                    this.UpdateProgress("Validating " + counter + " / " + this.ImportRows.Count, true);
                    counter++;

                    //Set the schema of the row according to the previously created ImportRowSchema
                    row.fileSchema = ImportRowSchema;
                    row.validateRow();


                    if (!row.IsValid)
                    {
                        myWriter.WriteLine("ERROR - Cannot Import Line " + counter + ": " + row.ErrorMessage.ToString());
                        row.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + row.ErrorMessage.ToString());
                    }
                    else
                    {
                        // Set as soon as any row passes its row-level check; later field or lookup
                        // failures mark only that row invalid and never reset this flag.
                        IsValid = true;

                        int i = 0;
                        // Fields are paired with column schemas by position, so DataFields must be
                        // in the same order as columnSchemas.
                        foreach (DataField field in row.DataFields)
                        {
                            //validate field against its column Schema
                            field.Schema = (ColumnSchema)row.fileSchema.columnSchemas[i];
                            field.validate();

                            if (!field.IsValid)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + counter + ". Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());

                                // A field error drops only this row; it raises HasWarnings rather
                                // than clearing IsValid, so the rest of the file can still be
                                // imported after the user confirms.
                                row.IsValid = false;
                                HasWarnings = true;
                            }

                            // A warning keeps the row valid and reuses the field's ErrorMessage
                            // text for the log.
                            if (field.HasWarnings)
                            {
                                myWriter.WriteLine("WARNING - Line " + counter + ". Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                row.ValidationMessages.AppendLine("WARNING - Column " + field.Schema.Name + ": " + field.ErrorMessage.ToString());
                                HasWarnings = true;
                            }

                            i++;
                        }

                        // A row whose UPRN has no address record cannot be linked to a property
                        // and is dropped.
                        if (addressdao.SelectAddress(row.GetDataField("UPRN").Data, sqlSurveyDb) == null)
                        {
                            HasWarnings = true;
                            row.IsValid = false;

                            myWriter.WriteLine("ERROR - Cannot Import Line " + counter + ". Update impossible as UPRN does not exist in database.");
                            row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Update impossible as UPRN does not exist in database.");
                        }

                        //check the value is correct
                        LookupPropertyAttribute lookupPropertyAttribute = lookupPropertyAttributeDao.SelectLookupPropertyAttribute(row.GetDataField("Attribute").Data, sqlSurveyDb);
                        if (lookupPropertyAttribute == null)
                        {
                            myWriter.WriteLine("ERROR - Cannot Import Line " + counter + ". Column Attribute: Does not exist in database lookup: " + row.GetDataField("Attribute").Data);
                            row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column Attribute: Does not exist in database lookup: " + row.GetDataField("Attribute").Data);

                            row.IsValid = false;
                            HasWarnings = true;
                        }
                        else if (lookupPropertyAttribute.ValueList)
                        {
                            LookupPropertyValue lookupPropertyValue = lookupPropertyValueDao.SelectLookupPropertyValue(lookupPropertyAttribute.AttributeCode, row.GetDataField("Value").Data, sqlSurveyDb);

                            if (lookupPropertyValue == null)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + counter + ". Column Value: Does not exist in database lookup: " + row.GetDataField("Value").Data);
                                row.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column Value: Does not exist in database lookup: " + row.GetDataField("Value").Data);

                                row.IsValid = false;
                                HasWarnings = true;
                            }
                        }
                    }
                }

                myWriter.Close();
            }
            catch (Exception e)
            {
                throw e;
            }
        }




        /// <summary>
        /// Reads the selected properties' attributes from the database, then writes them to the
        /// file.
        /// </summary>
        public void Export()
        {
            ReadDatabaseExportRows();
            WriteFileExportRows();
        }

        protected void ReadDatabaseExportRows()
        {
            // No parentheses are added around PropertyCodeInCriteria, so it must carry a complete
            // parenthesised list, e.g. "(1,2,3)", for the IN clause to parse.
            string query = "select [UPRN],[Attribute], [Value] from [Surveys - Property Attributes] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Property Attributes].[PropertyCode] where [Surveys - Properties].[PropertyCode] IN " + PropertyCodeInCriteria;

            // Runs the built query through the base class overload that takes the query text.
            ReadDatabaseExportRows(query);
        }

    }
}
