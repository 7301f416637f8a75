/*
 * Moves a schedule of rates between an import/export file and the database. Import reads the rows,
 * then checks each one against the ScheduleOfRates row schema and writes a log. If the user
 * accepts any warnings, it writes every valid row inside a single transaction. For each row it
 * finds or creates each level in turn: rates type, group, maintenance group, item, header, the
 * four lookup categories, and finally the rates data. Export runs one joined query whose column
 * aliases match the field names the import reads, so an exported file carries the same columns an
 * import reads. The inherited ImportRows, IsValid, HasWarnings and myWriter carry state between
 * reading, validation and the database step.
 */
using System;
using System.IO;
using System.Data.SqlServerCe;
using System.Windows.Forms;
using Aspose.Cells;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using Lifespan.Data_Access_Objects;
using Lifespan.Common;
using SurveyComponent = Lifespan.Core.Utilities.SurveyComponent;
using MaintenanceCategoryDescription = Lifespan.Core.Utilities.MaintenanceCategoryDescription;

namespace Lifespan.Generic_Interface
{
    /// <summary>
    /// Rates-specific import and export built on the shared file handling of InterfaceFile, which
    /// reads the file and holds the parsed rows.
    /// </summary>
    internal class RatesInterface : InterfaceFile
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RatesInterface"/> class.
        /// </summary>
        public RatesInterface(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType)
            : base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType)
        {
            // ValidateImportRows copies this schema onto every row and then matches its column
            // schemas to fields by position.
            ImportRowSchema = new RowSchema(SurveyComponent.ScheduleOfRates);
            IgnoreActionDuringValidation = true;
        }

        /// <summary>
        /// Imports the specified file.
        /// </summary>
        public void Import()
        {
            // Rows must be read before validation, and validation must run before the checks
            // below, because it sets IsValid and HasWarnings.
            ReadFileImportRows();
            ValidateImportRows();
            if (!this.IsValid)
            {
                // The dialog offers Yes and No, but its result is not read; the import stops
                // whichever button is pressed.
                MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                Cancelled();
                ViewLog();
                return;
            }

            if (this.HasWarnings)
            {
                MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                // Import continues only when the log view returns DialogResult.OK; any other
                // result cancels before anything is written.
                if (ViewLog() != DialogResult.OK)
                {
                    Cancelled();
                    return;
                }
            }
            // Reached only when the file is valid and either has no warnings or the user accepted
            // them in the log view.
            ImportIntoDatabase();
        }

        /// <summary>
        /// Imports the specified file into database.
        /// </summary>
        public void ImportIntoDatabase()
        {
            // Progress is sized to the full row count, including invalid rows, because the loop
            // reports on every row.
            ResetProgress(ImportRows.Count, 1);
            SQLServer mySQLServer = Utilities.CreateSqlServer();
            RatesTypeDao aRatesTypeDao = new RatesTypeDao();
            RatesGroupDao aRatesGroupDao = new RatesGroupDao();
            MaintenanceGroupDao aMaintGroupDao = new MaintenanceGroupDao();
            RatesItemDao aRatesItemDao = new RatesItemDao();
            RatesDao aRatesDao = new RatesDao();
            SpecialistSurveyDao aSpecialistDao = new SpecialistSurveyDao();
            LookupElementDao aLkpElementDao = new LookupElementDao();
            LookupSubElementDao aLkpSubElementDao = new LookupSubElementDao();
            LookupCategoryDao aLkpCategoryDao = new LookupCategoryDao();

            try
            {
                // Every lookup, create and update below runs on this one connection and
                // transaction. An exception on any row rolls back all rows already written, so the
                // database never keeps a partial import.
                mySQLServer.BeginTransaction();

                // Counts every row, valid or not, so the progress text shows the position in the
                // file rather than the number imported.
                int rowNumber = 1;
                foreach (DataFileRow aRow in ImportRows)
                {
                    UpdateProgress("Importing " + rowNumber.ToString() + " / " + ImportRows.Count.ToString(), true);
                    rowNumber++;

                    // Rows that failed validation are skipped here without further messages; their
                    // reasons were already logged.
                    if (aRow.IsValid)
                    {
                        // Rates Type
                        Lifespan.Transfer_Objects.RatesType aRatesType = aRatesTypeDao.SelectRatesType(Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Type").Data), mySQLServer);
                        // Each level follows the same find-or-create pattern. The record is
                        // selected by its natural key, created if missing, then selected again so
                        // the object holds the stored code that the next level needs, here
                        // RatesTypeCode.
                        if (aRatesType == null)
                        {
                            aRatesType = new Lifespan.Transfer_Objects.RatesType();
                            aRatesType.Type = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Type").Data);
                            aRatesType.MenuOrder = 0;
                            aRatesTypeDao.CreateRatesType(aRatesType, mySQLServer);
                            aRatesType = aRatesTypeDao.SelectRatesType(Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Type").Data), mySQLServer);
                        }

                        // Rates Group
                        Lifespan.Transfer_Objects.RatesGroup aRatesGroup = aRatesGroupDao.SelectRatesGroup(aRatesType.RatesTypeCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Collection").Data), mySQLServer);
                        // Groups are keyed by the owning type code plus the Collection text, so
                        // the same collection name under two types gives two separate groups.
                        if (aRatesGroup == null)
                        {
                            aRatesGroup = new Lifespan.Transfer_Objects.RatesGroup();
                            aRatesGroup.Group = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Collection").Data);
                            aRatesGroup.RatesTypeCode = aRatesType.RatesTypeCode;
                            aRatesGroupDao.CreateRatesGroup(aRatesGroup, mySQLServer);
                            aRatesGroup = aRatesGroupDao.SelectRatesGroup(aRatesType.RatesTypeCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Collection").Data), mySQLServer);
                        }

                        // Rates Maintenance Group
                        Lifespan.Transfer_Objects.Maintenance_Group aMaintGroup = aMaintGroupDao.SelectMaintenanceGroup(aRatesGroup.RatesGroupCode, aRatesGroup.Group, mySQLServer);
                        // Looked up by rates group code and group name, and named after the group,
                        // which gives one maintenance group per rates group.
                        if (aMaintGroup == null)
                        {
                            aMaintGroup = new Lifespan.Transfer_Objects.Maintenance_Group();
                            aMaintGroup.MaintenanceGroup = aRatesGroup.Group;
                            aMaintGroup.RatesGroupCode = aRatesGroup.RatesGroupCode;
                            aMaintGroupDao.CreateMaintenanceGroup(aMaintGroup, mySQLServer);
                            aMaintGroup = aMaintGroupDao.SelectMaintenanceGroup(aRatesGroup.RatesGroupCode, aRatesGroup.Group, mySQLServer);
                        }

                        // Rates Item
                        Lifespan.Transfer_Objects.RatesItem aRatesItem = aRatesItemDao.SelectRatesItem(aRatesGroup.RatesGroupCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Component").Data), mySQLServer);
                        // Items are keyed by group code and Component text. Only newly created
                        // items get the default specialist code; existing items are left
                        // unchanged.
                        if (aRatesItem == null)
                        {
                            aRatesItem = new Lifespan.Transfer_Objects.RatesItem();
                            aRatesItem.Item = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Component").Data);
                            aRatesItem.RatesGroupCode = aRatesGroup.RatesGroupCode;
                            aRatesItem.SpecialistCode = aSpecialistDao.GetDefaultSpecialistCode(mySQLServer);
                            aRatesItemDao.CreateRatesItem(aRatesItem, mySQLServer);
                            aRatesItem = aRatesItemDao.SelectRatesItem(aRatesGroup.RatesGroupCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Component").Data), mySQLServer);
                        }

                        // Rates Header
                        Lifespan.Transfer_Objects.RatesHeader aRatesHeader = aRatesDao.SelectRatesHeader(aRatesItem.RatesItemCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Material").Data), mySQLServer);
                        // Headers are keyed by item code and Material text. An existing header is
                        // overwritten with this row's values, so when later rows share the same
                        // item and material, the last row's ActionType and RecommendedMaterial
                        // win.
                        if (aRatesHeader == null)
                        {
                            aRatesHeader = new Lifespan.Transfer_Objects.RatesHeader();
                            aRatesHeader.Material = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Material").Data);
                            aRatesHeader.ActionType = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("ActionType").Data);
                            try
                            {
                                // A new header takes the first lookup element and the first
                                // subelement under it. If either lookup throws, for example
                                // because a list is empty and index 0 fails, the catch swallows it
                                // and the header is created without those codes set here.
                                aRatesHeader.ElementCode = ((LookupElement)aLkpElementDao.SelectMultipleLookupElement(mySQLServer)[0]).ElementCode;

                                aRatesHeader.SubelementCode = ((LookupSubElement)aLkpSubElementDao.SelectMultipleLookupSubElement(aRatesHeader.ElementCode, mySQLServer)[0]).SubelementCode;
                            } catch
                            {
                                // DO NOTHING
                            }
                            aRatesHeader.RatesGroupCode = aRatesGroup.RatesGroupCode;
                            aRatesHeader.RatesItemCode = aRatesItem.RatesItemCode;
                            aRatesHeader.Default = Lifespan.Common.ConvertAdapter.ToBoolean(aRow.GetDataField("RecommendedMaterial").Data);
                            aRatesDao.CreateRatesHeader(aRatesHeader, mySQLServer);
                            // Re-selected so RatesHeaderCode is available for the rates data
                            // lookup below.
                            aRatesHeader = aRatesDao.SelectRatesHeader(aRatesItem.RatesItemCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Material").Data), mySQLServer);
                        }
                        else
                        {
                            // The update branch leaves ElementCode and SubelementCode as stored;
                            // only the fields taken from the row are replaced.
                            aRatesHeader.Material = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Material").Data);
                            aRatesHeader.ActionType = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("ActionType").Data);
                            aRatesHeader.RatesGroupCode = aRatesGroup.RatesGroupCode;
                            aRatesHeader.RatesItemCode = aRatesItem.RatesItemCode;
                            aRatesHeader.Default = Lifespan.Common.ConvertAdapter.ToBoolean(aRow.GetDataField("RecommendedMaterial").Data);
                            aRatesDao.UpdateRatesHeader(aRatesHeader, mySQLServer);
                            // Re-selected after the update so the header object matches what is
                            // stored before its code is used.
                            aRatesHeader = aRatesDao.SelectRatesHeader(aRatesItem.RatesItemCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Material").Data), mySQLServer);
                        }

                        // Lookup Category 1
                        LookupCategory aLkpCat1 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category1, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category1").Data), mySQLServer);
                        // Each of the four category levels is looked up by level and name and
                        // created when missing. The same name at two levels gives two records, and
                        // a row always ends up with all four category codes.
                        if (aLkpCat1 == null)
                        {
                            aLkpCat1 = new LookupCategory();
                            aLkpCat1.CategoryName = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category1").Data);
                            aLkpCategoryDao.CreateLookupCategory(MaintenanceCategoryDescription.Category1, aLkpCat1, mySQLServer);
                            aLkpCat1 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category1, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category1").Data), mySQLServer);
                        }

                        // Lookup Category 2
                        LookupCategory aLkpCat2 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category2, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category2").Data), mySQLServer);
                        if (aLkpCat2 == null)
                        {
                            aLkpCat2 = new LookupCategory();
                            aLkpCat2.CategoryName = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category2").Data);
                            aLkpCategoryDao.CreateLookupCategory(MaintenanceCategoryDescription.Category2, aLkpCat2, mySQLServer);
                            aLkpCat2 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category2, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category2").Data), mySQLServer);
                        }

                        // Lookup Category 3
                        LookupCategory aLkpCat3 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category3, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category3").Data), mySQLServer);
                        if (aLkpCat3 == null)
                        {
                            aLkpCat3 = new LookupCategory();
                            aLkpCat3.CategoryName = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category3").Data);
                            aLkpCategoryDao.CreateLookupCategory(MaintenanceCategoryDescription.Category3, aLkpCat3, mySQLServer);
                            aLkpCat3 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category3, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category3").Data), mySQLServer);
                        }

                        // Lookup Category 4
                        LookupCategory aLkpCat4 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category4, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category4").Data), mySQLServer);
                        if (aLkpCat4 == null)
                        {
                            aLkpCat4 = new LookupCategory();
                            aLkpCat4.CategoryName = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category4").Data);
                            aLkpCategoryDao.CreateLookupCategory(MaintenanceCategoryDescription.Category4, aLkpCat4, mySQLServer);
                            aLkpCat4 = aLkpCategoryDao.SelectLookupCategory(MaintenanceCategoryDescription.Category4, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Category4").Data), mySQLServer);
                        }

                        // Rates Data
                        RatesData aRD = aRatesDao.SelectRatesData(aRatesHeader.RatesHeaderCode, Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Action").Data), mySQLServer);
                        // Rates data is keyed by header code plus the Action text, so one header
                        // can hold one record per distinct action.
                        if (aRD == null)
                        {
                            aRD = new RatesData();
                            aRD.ActionType = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Action").Data);
                            aRD.Category1Code = aLkpCat1.CategoryCode;
                            aRD.Category2Code = aLkpCat2.CategoryCode;
                            aRD.Category3Code = aLkpCat3.CategoryCode;
                            aRD.Category4Code = aLkpCat4.CategoryCode;
                            aRD.Cost = Lifespan.Common.ConvertAdapter.ToDouble(aRow.GetDataField("Cost").Data);
                            // The comparison is exact and case-sensitive. "Replace" gets the fixed
                            // description, while "replace" or any other action takes
                            // RepairDescription from the file.
                            if (aRD.ActionType.Equals("Replace"))
                            {
                                aRD.Description = "Not Applicable";
                            }
                            else
                            {
                                aRD.Description = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("RepairDescription").Data);
                            }
                            // The default DETR component code and priority 1 are set only when the
                            // record is created; the update branch leaves both as stored.
                            aRD.DetrComponentCode = aRatesDao.GetDefaultDetrComponentCode(mySQLServer);
                            aRD.DetrPriority = 1;
                            aRD.Life = Lifespan.Common.ConvertAdapter.ToInt16(aRow.GetDataField("Life").Data);
                            aRD.UOM = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("UOM").Data);
                            aRD.RatesHeaderCode = aRatesHeader.RatesHeaderCode;
                            // The original cost and life are captured only on creation.
                            // Re-importing changes Cost and Life but keeps these, so they hold the
                            // first imported values.
                            aRD.OriginalCost = aRD.Cost;
                            aRD.OriginalLife = aRD.Life;
                            aRatesDao.CreateRatesData(aRD, mySQLServer);
                        }
                        else
                        {
                            // ActionType is reassigned with the same text it was looked up by, so
                            // it cannot change here.
                            aRD.ActionType = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("Action").Data);
                            aRD.Category1Code = aLkpCat1.CategoryCode;
                            aRD.Category2Code = aLkpCat2.CategoryCode;
                            aRD.Category3Code = aLkpCat3.CategoryCode;
                            aRD.Category4Code = aLkpCat4.CategoryCode;
                            aRD.Cost = Lifespan.Common.ConvertAdapter.ToDouble(aRow.GetDataField("Cost").Data);
                            if (aRD.ActionType.Equals("Replace"))
                            {
                                aRD.Description = "Not Applicable";
                            }
                            else
                            {
                                aRD.Description = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("RepairDescription").Data);
                            }
                            aRD.Life = Lifespan.Common.ConvertAdapter.ToInt16(aRow.GetDataField("Life").Data);
                            aRD.UOM = Lifespan.Common.ConvertAdapter.ToString(aRow.GetDataField("UOM").Data);
                            aRD.RatesHeaderCode = aRatesHeader.RatesHeaderCode;
                            aRatesDao.UpdateRatesData(aRD, mySQLServer);
                        }
                    }
                }
                // Commits only after the loop finishes every row. Cancelled is called on this
                // success path as well as on the abort paths in Import.
                mySQLServer.CommitTransaction();
                Cancelled();
            }
            catch (Exception Ex)
            {
                // Undoes every row written in this transaction before the exception leaves the
                // method.
                mySQLServer.RollbackTransaction();
                throw Ex;
            }
        }

        /// <summary>
        /// Validates the imported rows.
        /// </summary>
        public void ValidateImportRows()
        {
            AddressDao aAddressDao = new AddressDao();
            SQLServer mySQLServer = Utilities.CreateSqlServer();
            try
            {
                // Overwrites any previous log in the application directory, because append is
                // false. ViewLog in Import shows this log, so validation must run before it.
                this.myWriter = new StreamWriter(Path.Combine(Utilities.GetApplicationDirectory(), "ValidationLog.txt"), false);

                // The logged line numbers start at 1 and count every row in ImportRows, whether
                // valid or not.
                int recordCount = 1;
                foreach (DataFileRow aRow in ImportRows)
                {
                    // The schema must be set before validateRow, and the field loop below reads
                    // its column schemas.
                    aRow.fileSchema = ImportRowSchema;
                    aRow.validateRow();
                    if (!aRow.IsValid)
                    {
                        // A row that fails the row-level check is logged and its fields are not
                        // checked at all. This alone does not set HasWarnings.
                        myWriter.WriteLine("ERROR - Cannot Import Line " + recordCount + ": " + aRow.ErrorMessage.ToString());
                        aRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + aRow.ErrorMessage.ToString());
                    }
                    else
                    {
                        // The file counts as valid as soon as any row passes the row-level check.
                        // Field errors found later make only that row invalid, so Import rejects a
                        // file outright only when no row passes this check.
                        IsValid = true;
                        // We declare a variable for the columns for counting purposes.
                        int colCount = 0;
                        // Fields are paired with column schemas by position through colCount, so
                        // the field order in the file must match the schema's column order.
                        foreach (DataField aField in aRow.DataFields)
                        {
                            // Load in the column name property
                            aField.Schema = (Lifespan.Generic_Interface.ColumnSchema)(aRow.fileSchema.columnSchemas[colCount]);
                            // Validate the column attributes like length or existance
                            aField.validate();
                            //error checking and writting to log
                            if (!aField.IsValid)
                            {
                                myWriter.WriteLine("ERROR - Cannot Import Line " + recordCount + ". Column " + aField.Schema.Name + ": " + aField.ErrorMessage.ToString());
                                aRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + aField.Schema.Name + ": " + aField.ErrorMessage.ToString());
                                // A field error marks only this row invalid, so ImportIntoDatabase
                                // skips it. It raises HasWarnings rather than clearing IsValid,
                                // which lets the user choose to import the remaining rows.
                                aRow.IsValid = false;
                                this.HasWarnings = true;
                            }
                            // A warning leaves the row valid. It is reported from ErrorMessage,
                            // and a field that is both invalid and warned produces both log lines.
                            if (aField.HasWarnings)
                            {
                                myWriter.WriteLine("WARNING - Line " + recordCount + ". Column " + aField.Schema.Name + ": " + aField.ErrorMessage.ToString());
                                aRow.ValidationMessages.AppendLine("WARNING - Column " + aField.Schema.Name + ": " + aField.ErrorMessage.ToString());
                                this.HasWarnings = true;
                            }

                            colCount += 1;
                        }
                    }
                    recordCount += 1;
                }

                // The log must be closed here so its contents are complete before Import shows it.
                this.myWriter.Close();
            }
            catch (Exception Ex)
            {
                throw Ex;
            }
        }

        /// <summary>
        /// Exports the existing rates data in the database. The data is extracted
        /// from the database to be placed in a file.
        /// </summary>
        public void Export()
        {
            // The database read must fill the export rows before they are written to the file.
            ReadDatabaseExportRows();
            WriteFileExportRows();
        }

        /// <summary>
        /// Reads the database export rows.
        /// </summary>
        protected void ReadDatabaseExportRows()
        {
            string aSQLStatement;
            // Every join is an inner join, so only rates data linked to an existing header, item,
            // group and type and to all four categories is exported. The aliases reproduce the
            // import field names, so the header's ActionType is exported as ActionType and the
            // data's as Action. The ordering follows the import hierarchy from type down to the
            // data action.
            aSQLStatement = "select [Lookup - Rates Types].[Type],[Lookup - Rates Groups].[Group] as [Collection],[Lookup - Rates Items].[Item] as [Component],[Lookup - Rates Header].[Material],[Lookup - Rates Header].[ActionType],[Lookup - Rates Header].[Default] as [RecommendedMaterial],[Lookup - Rates Data].[ActionType] as [Action],[Lookup - Rates Data].[Description] as [RepairDescription],[Lookup - Rates Data].[Cost],[Lookup - Rates Data].[UOM],[Lookup - Rates Data].[Life],[Lookup - Category 1].[Category1Name] as [Category1],[Lookup - Category 2].[Category2Name] as [Category2],[Lookup - Category 3].[Category3Name] as [Category3],[Lookup - Category 4].[Category4Name] as [Category4] from [Lookup - Rates Types] inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].[RatesTypeCode] = [Lookup - Rates Types].[RatesTypeCode] inner join [Lookup - Rates Items] ON [Lookup - Rates Items].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode inner join [Lookup - Rates Header] ON [Lookup - Rates Header].RatesItemCode = [Lookup - Rates Items].RatesItemCode inner join [Lookup - Rates Data] ON [Lookup - Rates Data].RatesHeaderCode = [Lookup - Rates Header].RatesHeaderCode inner join [Lookup - Category 1] ON [Lookup - Category 1].Category1Code = [Lookup - Rates Data].Category1Code inner join [Lookup - Category 2] ON [Lookup - Category 2].Category2Code = [Lookup - Rates Data].Category2Code inner join [Lookup - Category 3] ON [Lookup - Category 3].Category3Code = [Lookup - Rates Data].Category3Code inner join [Lookup - Category 4] ON [Lookup - Category 4].Category4Code = [Lookup - Rates Data].Category4Code order by [Lookup - Rates Types].[Type],[Lookup - Rates Groups].[Group],[Lookup - Rates Items].[Item],[Lookup - Rates Header].[Material],[Lookup - Rates Header].[ActionType],[Lookup - Rates Header].[Default],[Lookup - Rates Data].[ActionType]";
            // The finished statement is passed to the overload that takes a SQL statement.
            ReadDatabaseExportRows(aSQLStatement);
        }
    }
}
