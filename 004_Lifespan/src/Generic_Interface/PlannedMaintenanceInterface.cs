/*
 * Imports planned-maintenance rows from a delimited file into the maintenance header and data
 * tables, and exports the same kind of rows back out to a file. Import runs in three stages.
 * ReadFileImportRows loads the file. ValidateImportRows checks each row's fields, resolves every
 * lookup against the database and writes a log. ImportIntoDatabase repeats those lookups for rows
 * still marked valid and writes headers, data rows, DecentHomesBusObj updates and history. The
 * stages share the ImportRows collection and the IsValid and HasWarnings flags, so the database
 * stage depends on validation having run first and having rejected rows whose lookups would return
 * null. Export runs one SQL query over outstanding maintenance data for the selected properties
 * and passes it to the base class to write.
 */
using System;
using System.Data;
using Lifespan.Core;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;
using Lifespan.Data_Access_Objects;
using System.IO;
using System.Windows.Forms;

namespace Lifespan.Generic_Interface
{
  /// <summary>
  /// Import and export for the planned-maintenance component, built on the generic InterfaceFile
  /// reader and writer.
  /// </summary>
  public class PlannedMaintenanceInterface : InterfaceFile
  {
    /// <summary>
    /// These lookup DAOs are created once per instance and used by both validation and import, so
    /// both stages resolve a row the same way.
    /// </summary>
    MaintenanceGroupDao maintenanceGroupDao = new MaintenanceGroupDao();
    RatesDao ratesDao = new RatesDao();
    RatesItemDao ratesItemDao = new RatesItemDao();
    RatesGroupDao ratesGroupDao = new RatesGroupDao();
    RatesTypeDao ratesTypeDao = new RatesTypeDao();
    LookupConditionDao lookupConditionDao = new LookupConditionDao();
    LookupPriorityDao lookupPriorityDao = new LookupPriorityDao();
    LookupScaffoldDao lookupScaffoldDao = new LookupScaffoldDao();

    /// <summary>
    /// All constructor arguments go straight to the base class; only the row schema and the
    /// validation flag are set here.
    /// </summary>
    public PlannedMaintenanceInterface(string FilePath, string FieldSeparator, bool FirstRowContainsHeaders, FileType ImportFileType, string PropertyCodeInCriteria)
      : base(FilePath, FieldSeparator, FirstRowContainsHeaders, ImportFileType, PropertyCodeInCriteria)
    { 
      // The schema's column order is what ValidateImportRows uses to pair each DataField with its
      // ColumnSchema by position.
      ImportRowSchema = new RowSchema(Core.Utilities.SurveyComponent.PlannedMaintenance);
      IgnoreActionDuringValidation = true;
    }

    /// <summary>
    /// Runs read, validate and import in order; each later step reads the row state and flags left
    /// by the one before.
    /// </summary>
    public void Import()
    {
      ReadFileImportRows();

      ValidateImportRows();

      // IsValid is only set to true by a row that passes row-level validation, so this branch is
      // taken when no row in the file passes.
      if (!IsValid)
      {
        System.Windows.Forms.MessageBox.Show("File is completely invalid and cannot be imported, view log for details.", "Invalid File", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
        Cancelled();
        ViewLog();
        return;
      }

      // Any rejected row or field warning sets HasWarnings. The import then goes ahead only if the
      // log viewer returns OK, and it still skips rows marked invalid.
      if (HasWarnings)
      {
        System.Windows.Forms.MessageBox.Show("Some of the data may be abridged or not imported, view log for details.", "Invalid Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
        if (ViewLog() != System.Windows.Forms.DialogResult.OK)
        {
          Cancelled();
          return;
        }
      }

      ImportIntoDatabase();

      System.Windows.Forms.MessageBox.Show("Done", "Import Completed!", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information);
    }

    /// <summary>
    /// Validates every row in two layers: field-level checks on seven named columns, then a chain
    /// of database lookups. A row stops at its first failed lookup, is marked invalid and is
    /// logged, and processing moves to the next row. The checks follow the same order of resolution
    /// as ImportIntoDatabase, so a valid row there is expected to resolve every lookup.
    /// </summary>
    public void ValidateImportRows()
    {
      AddressDao addressDao = new AddressDao();

      SQLServer server = Core.Utilities.CreateSqlServer();

      try
      {
        // The second argument false makes the log overwrite ValidationLog.txt in the application
        // directory on every run rather than append to it.
        myWriter = new System.IO.StreamWriter(System.IO.Path.Combine(Lifespan.Core.Utilities.GetApplicationDirectory(), "ValidationLog.txt"), false);

        int i = 1;
        ResetProgress(ImportRows.Count, 1);

        // select all maintenance groups only
        DataTable maintenanceGroupTable = server.GetDataTable("select * from [Lookup - Maintenance Groups]");

        int j;

        foreach (DataFileRow importRow in ImportRows)
        {
          UpdateProgress("Validating " + i + " / " + ImportRows.Count, true);
          i++;

          // The row receives this interface's schema before validateRow, because the
          // column-by-position pairing below reads fileSchema.columnSchemas.
          importRow.fileSchema = this.ImportRowSchema;
          importRow.validateRow();
          if (!importRow.IsValid)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ": " + importRow.ErrorMessage.ToString());
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line: " + importRow.ErrorMessage.ToString());
            continue;
          }
          else
            IsValid = true;

          j = 0;
          // Fields are matched to schemas by index j, so the file's columns must be in schema
          // order. For example, the third field receives columnSchemas[2].
          foreach (DataField dataField in importRow.DataFields)
          {

            dataField.Schema = (ColumnSchema)importRow.fileSchema.columnSchemas[j];
            // Only these seven columns get field-level validation here. A failure marks the row
            // invalid but does not skip it, so the lookups below still run and may add more
            // messages for the same row.
            if (dataField.Schema.Name == "UPRN" || dataField.Schema.Name == "ActionType" || dataField.Schema.Name == "ActionYear" || dataField.Schema.Name == "Quantity" || dataField.Schema.Name == "Cost" || dataField.Schema.Name == "ScaffoldQuantity" || dataField.Schema.Name == "ScaffoldCost")
            {
              dataField.validate();
              if (!dataField.IsValid)
              {
                myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
                importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
                importRow.IsValid = false;
                HasWarnings = true;
              }
              if (dataField.HasWarnings)
              {
                myWriter.WriteLine("WARNING - Line " + i + ". Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
                importRow.ValidationMessages.AppendLine("WARNING - Column " + dataField.Schema.Name + ": " + dataField.ErrorMessage.ToString());
                HasWarnings = true;
              }
            }

            j++;
          }

          // Type must resolve to a rates type. The result is used only as a check and is not
          // stored.
          Transfer_Objects.RatesType type = ratesTypeDao.SelectRatesType(importRow.GetDataField("Type").Data, server);
          if (type == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("Type").Schema.Name + ": Invalid Type: " + importRow.GetDataField("Type").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("Type").Schema.Name + ": Invalid Type: " + importRow.GetDataField("Type").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          Maintenance_Group maintenanceGroup = null;
          bool found = false;
          // Single quotes in the location are doubled, the escaping DataTable.Select expressions
          // need. For example, the location O'Brien becomes 'O''Brien' in the filter. A null
          // location is filtered as an empty string.
          if (maintenanceGroupTable.Select("[MaintenanceGroup] = '" + (importRow.GetDataField("Location").Data ?? string.Empty).Replace("'", "''") + "'").Length == 0)
          {
            found = false;
          }
          else
          {
            // Several maintenance-group rows can share one name. The loop keeps the first whose
            // rates group contains the Component, and setting iRows to Length ends the loop. With
            // no match, found stays false even though maintenanceGroup holds the last row tried.
            DataRow[] maintenanceRows = maintenanceGroupTable.Select("[MaintenanceGroup] = '" + (importRow.GetDataField("Location").Data ?? string.Empty).Replace("'", "''") + "'");
            for (int iRows = 0; iRows < maintenanceRows.Length; iRows++)
            {
              maintenanceGroup = maintenanceGroupDao.DataRowToMaintenanceGroup(maintenanceRows[iRows]);
              if (ratesItemDao.SelectRatesItem(maintenanceGroup.RatesGroupCode, importRow.GetDataField("Component").Data, server) != null)
              {
                found = true;
                iRows = maintenanceRows.Length;
              }
            }
          }

          // Location is reported as invalid both when no group has that name and when no group
          // with that name has the component in its rates group.
          if (!found)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("Location").Schema.Name + ": Invalid Location: " + importRow.GetDataField("Location").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("Location").Schema.Name + ": Invalid Location: " + importRow.GetDataField("Location").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          // The item is fetched again from the group chosen above. Both material lookups below are
          // scoped to its RatesItemCode.
          RatesItem ratesItem = ratesItemDao.SelectRatesItem(maintenanceGroup.RatesGroupCode, importRow.GetDataField("Component").Data, server);
          if (ratesItem == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("Component").Schema.Name + ": Invalid Component: " + importRow.GetDataField("Component").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("Component").Schema.Name + ": Invalid Component: " + importRow.GetDataField("Component").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          // CurrentMaterial and ReplacementMaterial must each name a rates header under the same
          // rates item.
          RatesHeader ratesHeaderCurrent = ratesDao.SelectRatesHeader(ratesItem.RatesItemCode, importRow.GetDataField("CurrentMaterial").Data, server);
          if (ratesHeaderCurrent == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("CurrentMaterial").Schema.Name + ": Invalid CurrentMaterial: " + importRow.GetDataField("CurrentMaterial").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("CurrentMaterial").Schema.Name + ": Invalid CurrentMaterial: " + importRow.GetDataField("CurrentMaterial").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          RatesHeader ratesHeaderReplacement = ratesDao.SelectRatesHeader(ratesItem.RatesItemCode, importRow.GetDataField("ReplacementMaterial").Data, server);
          if (ratesHeaderReplacement == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("ReplacementMaterial").Schema.Name + ": Invalid ReplacementMaterial: " + importRow.GetDataField("ReplacementMaterial").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("ReplacementMaterial").Schema.Name + ": Invalid ReplacementMaterial: " + importRow.GetDataField("ReplacementMaterial").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          // The replacement header must have rate data for the row's ActionType text.
          // ImportIntoDatabase later reads the Repair or Replace rate from this header.
          RatesData ratesDataReplacement = ratesDao.SelectRatesData(ratesHeaderReplacement.RatesHeaderCode, importRow.GetDataField("ActionType").Data, server);
          if (ratesDataReplacement == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("ReplacementMaterial").Schema.Name + ": No " + importRow.GetDataField("ActionType").Data + " Rate Exists for ReplacementMaterial: " + importRow.GetDataField("ReplacementMaterial").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("ReplacementMaterial").Schema.Name + ": No " + importRow.GetDataField("ActionType").Data + " Rate Exists for ReplacementMaterial: " + importRow.GetDataField("ReplacementMaterial").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          ratesDao.SelectRatesData(ratesHeaderCurrent.RatesHeaderCode, importRow.GetDataField("ActionType").Data, server);
          if (ratesHeaderCurrent == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("CurrentMaterial").Schema.Name + ": No " + importRow.GetDataField("ActionType").Data + " Rate Exists for CurrentMaterial: " + importRow.GetDataField("CurrentMaterial").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("CurrentMaterial").Schema.Name + ": No " + importRow.GetDataField("ActionType").Data + " Rate Exists for CurrentMaterial: " + importRow.GetDataField("CurrentMaterial").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          Transfer_Objects.LookupCondition lookupCondition = lookupConditionDao.SelectLookupCondition(importRow.GetDataField("Condition").Data, server);
          if (lookupCondition == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("Condition").Schema.Name + ": Invalid Condition: " + importRow.GetDataField("Condition").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("Condition").Schema.Name + ": Invalid Condition: " + importRow.GetDataField("Condition").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          Transfer_Objects.LookupPriority lookupPriority = lookupPriorityDao.SelectLookupPriority(importRow.GetDataField("Priority").Data, server);
          if (lookupPriority == null)
          {
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Column " + importRow.GetDataField("Priority").Schema.Name + ": Invalid Priority: " + importRow.GetDataField("Priority").Data);
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Column " + importRow.GetDataField("Priority").Schema.Name + ": Invalid Priority: " + importRow.GetDataField("Priority").Data);
            importRow.IsValid = false;
            HasWarnings = true;
            continue;
          }

          // Scaffold is looked up only when ScaffoldLocation is non-empty and not "Not Required",
          // compared without regard to case. Location, type and height band are matched together
          // as one combination.
          if (!String.IsNullOrEmpty(importRow.GetDataField("ScaffoldLocation").Data) && !String.Equals(importRow.GetDataField("ScaffoldLocation").Data, "Not Required", StringComparison.InvariantCultureIgnoreCase))
          {
            Transfer_Objects.LookupScaffold lookupScaffold = lookupScaffoldDao.SelectLookupScaffold(importRow.GetDataField("ScaffoldLocation").Data, importRow.GetDataField("ScaffoldType").Data, importRow.GetDataField("ScaffoldHeightBand").Data, server);
            if (lookupScaffold == null)
            {
              myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Scaffold Columns : Invalid Scaffold: " + importRow.GetDataField("ScaffoldLocation").Data + ", " + importRow.GetDataField("ScaffoldType").Data + ", " + importRow.GetDataField("ScaffoldHeightBand").Data);
              importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line " + i + ". Scaffold Columns : Invalid Scaffold: " + importRow.GetDataField("ScaffoldLocation").Data + ", " + importRow.GetDataField("ScaffoldType").Data + ", " + importRow.GetDataField("ScaffoldHeightBand").Data);
              importRow.IsValid = false;
              HasWarnings = true;
              continue;
            }

          }

          //validate that the UPRN exists in the database
          if (addressDao.SelectAddress(importRow.GetDataField("UPRN").Data, server) == null)
          {
            HasWarnings = true;
            importRow.IsValid = false;
            myWriter.WriteLine("ERROR - Cannot Import Line " + i + ". Update impossible as UPRN does not exist in database.");
            importRow.ValidationMessages.AppendLine("ERROR - Cannot Import Line. Update impossible as UPRN does not exist in database.");
            continue;
          }
        }

        // The writer is closed only on the normal path. An exception goes to the catch, which
        // rethrows it.
        myWriter.Close();
      }
      catch (Exception exception)
      {
        throw exception;
      }
    }

    /// <summary>
    /// Writes every valid row as a maintenance header plus one or more maintenance data rows. It
    /// then updates DecentHomesBusObj data for replacements and records a history entry. New codes
    /// come from two in-memory counters that start at the current table maxima and are incremented
    /// before each insert.
    /// </summary>
    public void ImportIntoDatabase()
    {
      ResetProgress(ImportRows.Count, 1);

      SQLServer server = Core.Utilities.CreateSqlServer();

      MaintenanceDao maintenanceDao = new MaintenanceDao();
      AddressDao addressDao = new AddressDao();

      try
      {
        // Counters, relationships and indexes on both maintenance tables are dropped before the
        // bulk writes and recreated after the loop. Any exception is rethrown by the catch, which
        // skips the recreation step.
        DeleteIndicesAndRelationships(server);

        // Each new header or data row takes the next value after the stored maximum. For example,
        // a maximum of 120 gives the first new header code 121.
        int maintenanceHeaderCode = GetMaximum("Surveys - Maintenance - Header", "MaintenanceHeaderCode", server);
        int maintenanceDataCode = GetMaximum("Surveys - Maintenance - Data", "MaintenanceDataCode", server);

        // select all maintenance groups only
        DataTable maintenanceGroupTable = server.GetDataTable("select * from [Lookup - Maintenance Groups]");

        string actionType;
        // j starts at 1 and is incremented before use, so the first progress message shows
        // "Importing 1 / n".
        int j = 1;
        int ratesDataCode = 0;
        DateTime? installationDate;
        // prevActionYear is declared outside the row loop. It keeps its value between rows and is
        // reassigned each time the Replace branch inserts its first data row.
        int prevActionYear = 0;

        foreach (DataFileRow importRow in this.ImportRows)
        {
          UpdateProgress("Importing " + j + " / " + this.ImportRows.Count, true);
          j++;

          // Rows rejected during validation are skipped here but still count in the progress
          // display.
          if (importRow.IsValid)
          {
            Transfer_Objects.MaintenanceHeader maintenanceHeader = new Lifespan.Transfer_Objects.MaintenanceHeader();

            maintenanceHeader.PropertyCode = addressDao.GetPropertyCode(importRow.GetDataField("UPRN").Data, server);

            // Only the exact, case-sensitive values "Replace" and "Repair" are mapped. Any other
            // value throws and ends the whole import at this row.
            switch (importRow.GetDataField("ActionType").Data)
            {
              case "Replace":
                actionType = "Replace Only";
                break;
              case "Repair":
                actionType = "Repair Only";
                break;
              default:
                throw new Exception("ActionType '" + importRow.GetDataField("ActionType").Data + "' not recognised!");
            }

            maintenanceHeader.ActionType = ConvertAdapter.ToString(actionType);
            // The rates type is resolved again but not used further in this method.
            Transfer_Objects.RatesType type = ratesTypeDao.SelectRatesType(importRow.GetDataField("Type").Data, server);

            Maintenance_Group maintenanceGroup = null;
            // Uses the same first-group-containing-the-component rule as validation, so it picks
            // the same group that validation accepted.
            DataRow[] maintenanceRows = maintenanceGroupTable.Select("[MaintenanceGroup] = '" + (importRow.GetDataField("Location").Data ?? string.Empty).Replace("'", "''") + "'");
            for (int iRows = 0; iRows < maintenanceRows.Length; iRows++)
            {
              maintenanceGroup = maintenanceGroupDao.DataRowToMaintenanceGroup(maintenanceRows[iRows]);
              if (ratesItemDao.SelectRatesItem(maintenanceGroup.RatesGroupCode, importRow.GetDataField("Component").Data, server) != null)
              {
                iRows = maintenanceRows.Length;
              }
            }

            RatesItem ratesItem = ratesItemDao.SelectRatesItem(maintenanceGroup.RatesGroupCode, importRow.GetDataField("Component").Data, server);

            RatesHeader ratesHeaderCurrent = ratesDao.SelectRatesHeader(ratesItem.RatesItemCode, importRow.GetDataField("CurrentMaterial").Data, server);
            RatesHeader ratesHeaderReplacement = ratesDao.SelectRatesHeader(ratesItem.RatesItemCode, importRow.GetDataField("ReplacementMaterial").Data, server);

            Transfer_Objects.LookupCondition lookupCondition = lookupConditionDao.SelectLookupCondition(importRow.GetDataField("Condition").Data, server);

            Transfer_Objects.LookupPriority lookupPriority = lookupPriorityDao.SelectLookupPriority(importRow.GetDataField("Priority").Data, server);

            Transfer_Objects.LookupScaffold lookupScaffold;
            // With no scaffold required, an in-memory LookupScaffold carrying the fixed code below
            // is used instead of a database lookup, so every data row still gets a ScaffoldCode.
            if (String.IsNullOrEmpty(importRow.GetDataField("ScaffoldLocation").Data) || String.Equals(importRow.GetDataField("ScaffoldLocation").Data, "Not Required", StringComparison.InvariantCultureIgnoreCase))
            {
              lookupScaffold = new Lifespan.Transfer_Objects.LookupScaffold();
              lookupScaffold.ScaffoldCode = "0.00.0";
            }
            else
            {
              lookupScaffold = lookupScaffoldDao.SelectLookupScaffold(importRow.GetDataField("ScaffoldLocation").Data, importRow.GetDataField("ScaffoldType").Data, importRow.GetDataField("ScaffoldHeightBand").Data, server);
            }

            maintenanceHeader.MaintenanceGroupCode = maintenanceGroup.MaintenanceGroupCode;
            // The header's RatesHeaderCode is the current material's header, and
            // RatesHeaderCodeReplacement holds the replacement's.
            maintenanceHeader.RatesHeaderCode = ratesHeaderCurrent.RatesHeaderCode;
            maintenanceHeader.RatesItemCode = ratesItem.RatesItemCode;
            maintenanceHeader.RatesHeaderCodeCurrent = ratesHeaderCurrent.RatesHeaderCode;
            maintenanceHeader.RatesHeaderCodeReplacement = ratesHeaderReplacement.RatesHeaderCode;
            maintenanceHeader.InstallationDate = ConvertAdapter.ToNullableDateTime(importRow.GetDataField("InstallationDate").Data);
            maintenanceHeader.Status = importRow.GetDataField("Status").Data;
            maintenanceHeader.StatusComments = importRow.GetDataField("StatusComments").Data;
            // The installation date is kept separately for the age calculation sent to
            // UpdateDH2Data below.
            installationDate = maintenanceHeader.InstallationDate;
            string condition = lookupCondition.Condition;
            maintenanceHeader.MaintenanceGroup = importRow.GetDataField("Location").Data;
            maintenanceHeader.Item = importRow.GetDataField("Component").Data;

            // An existing header is matched on property, maintenance group and rates item. A file
            // row for the same combination therefore updates that header instead of adding a
            // second one.
            Transfer_Objects.MaintenanceHeader previousMaintenanceHeader = maintenanceDao.SelectMaintenanceHeader(maintenanceHeader.PropertyCode, maintenanceHeader.MaintenanceGroupCode, maintenanceHeader.RatesItemCode, server);

            if (previousMaintenanceHeader == null)
            {
              maintenanceHeaderCode++;
              maintenanceHeader.MaintenanceHeaderCode = maintenanceHeaderCode;
              maintenanceDao.CreateMaintenanceHeaderCopy(maintenanceHeader, server);
            }
            else
            {
              // Before an existing header is updated, its data rows with Completed = 0 or null are
              // deleted, so outstanding work is replaced by the file's rows and completed work is
              // kept.
              server.Execute("delete from [Surveys - Maintenance - Data] where [MaintenanceHeaderCode] = " + previousMaintenanceHeader.MaintenanceHeaderCode + " and ([Completed] = 0 or [Completed] is null);");
              maintenanceHeader.MaintenanceHeaderCode = previousMaintenanceHeader.MaintenanceHeaderCode;
              maintenanceDao.UpdateMaintenanceHeader(maintenanceHeader, server);
            }

            // The Repair branch writes exactly one data row, priced from the replacement header's
            // "Repair" rate.
            if (maintenanceHeader.ActionType == "Repair Only" || maintenanceHeader.ActionType == "Repair and Replace")
            {
              RatesData ratesData = ratesDao.SelectRatesData(ratesHeaderReplacement.RatesHeaderCode, "Repair", server);

              MaintenanceData maintenanceData = new MaintenanceData();
              maintenanceData.PropertyCode = maintenanceHeader.PropertyCode;
              maintenanceData.MaintenanceHeaderCode = maintenanceHeader.MaintenanceHeaderCode;
              maintenanceData.Category1Code = ratesData.Category1Code;
              maintenanceData.Category2Code = ratesData.Category2Code;
              maintenanceData.Category3Code = ratesData.Category3Code;
              maintenanceData.Category4Code = ratesData.Category4Code;
              maintenanceData.MaintenanceGroupCode = maintenanceHeader.MaintenanceGroupCode;
              // The repair row takes the header's RatesHeaderCode, which is the current material.
              // The Replace branch below uses the replacement header.
              maintenanceData.RatesHeaderCode = maintenanceHeader.RatesHeaderCode;
              maintenanceData.RatesItemCode = maintenanceHeader.RatesItemCode;
              maintenanceData.RatesDataCode = ratesData.RatesDataCode;
              maintenanceData.ElementCode = ratesHeaderReplacement.ElementCode;
              maintenanceData.SubelementCode = ratesHeaderReplacement.SubelementCode;
              maintenanceData.ActionType = "Repair";
              // Repairs are always dated to the current financial year, and RemainingLife is set
              // to 0, whatever ActionYear the file gives.
              maintenanceData.ActionYear = Convert.ToInt16(MaintenanceBusObj.FinancialYear.GetFinancialYear(DateTime.Now));
              maintenanceData.RemainingLife = 0;
              maintenanceData.ConditionCode = lookupCondition.ConditionCode;
              maintenanceData.PriorityCode = lookupPriority.PriorityCode;
              maintenanceData.Quantity = ConvertAdapter.ToDouble(importRow.GetDataField("Quantity").Data);
              // The Cost field holds either this exact phrase or a number. With the phrase, cost
              // is quantity times the unit rate, for example 4 × 25 = 100. With a number,
              // CostOverride records whether it differs from that product, so a typed 120 against
              // 4 × 25 gives true.
              if (importRow.GetDataField("Cost").Data == "Quantity multiplied by Unit Cost")
              {
                maintenanceData.Cost = maintenanceData.Quantity * ratesData.Cost;
              }
              else
              {
                maintenanceData.Cost = ConvertAdapter.ToDouble(importRow.GetDataField("Cost").Data);
                maintenanceData.CostOverride = !(maintenanceData.Cost == maintenanceData.Quantity * ratesData.Cost);
              }
              maintenanceData.ScaffoldCode = lookupScaffold.ScaffoldCode;
              maintenanceData.ScaffoldCost = ConvertAdapter.ToDouble(importRow.GetDataField("ScaffoldCost").Data);
              maintenanceData.ScaffoldQuantity = ConvertAdapter.ToInt16(importRow.GetDataField("ScaffoldQuantity").Data);
              maintenanceData.Completed = false;
              maintenanceData.OriginalActionYear = maintenanceData.ActionYear;
              maintenanceData.OriginalCompleted = false;
              // The Original values are set at insert time, the same as the current ones.
              maintenanceData.OriginalCost = maintenanceData.Cost;
              maintenanceData.OriginalScaffoldCost = maintenanceData.ScaffoldCost;
              maintenanceDataCode++;
              maintenanceData.MaintenanceDataCode = maintenanceDataCode;
              maintenanceDao.CreateMaintenanceDataCopy(maintenanceData, server);
            }
            // The Replace branch writes a series of data rows, one every Life years, from
            // ActionYear up to the current calendar year plus 49.
            if (maintenanceHeader.ActionType == "Replace Only" || maintenanceHeader.ActionType == "Repair and Replace")
            {
              RatesData ratesData = ratesDao.SelectRatesData(ratesHeaderReplacement.RatesHeaderCode, "Replace", server);
              // The Replace rate's code is kept for the UpdateDH2Data call after this branch.
              ratesDataCode = ratesData.RatesDataCode;
              MaintenanceData maintenanceData = new MaintenanceData();
              maintenanceData.PropertyCode = maintenanceHeader.PropertyCode;
              maintenanceData.MaintenanceHeaderCode = maintenanceHeader.MaintenanceHeaderCode;
              maintenanceData.Category1Code = ratesData.Category1Code;
              maintenanceData.Category2Code = ratesData.Category2Code;
              maintenanceData.Category3Code = ratesData.Category3Code;
              maintenanceData.Category4Code = ratesData.Category4Code;
              maintenanceData.MaintenanceGroupCode = maintenanceHeader.MaintenanceGroupCode;
              maintenanceData.RatesHeaderCode = ratesHeaderReplacement.RatesHeaderCode;
              maintenanceData.RatesItemCode = maintenanceHeader.RatesItemCode;
              maintenanceData.RatesDataCode = ratesData.RatesDataCode;
              maintenanceData.ElementCode = ratesHeaderReplacement.ElementCode;
              maintenanceData.SubelementCode = ratesHeaderReplacement.SubelementCode;
              maintenanceData.ActionType = "Replace";
              maintenanceData.ConditionCode = lookupCondition.ConditionCode;
              maintenanceData.PriorityCode = lookupPriority.PriorityCode;
              maintenanceData.ActionYear = ConvertAdapter.ToInt16(importRow.GetDataField("ActionYear").Data);
              maintenanceData.Completed = ConvertAdapter.ToBoolean(importRow.GetDataField("WorkCompleted").Data);
              // RemainingLife is the ActionYear minus the current financial year. An ActionYear
              // two years ahead gives 2, and a past year gives a negative value.
              maintenanceData.RemainingLife = ConvertAdapter.ToInt16(maintenanceData.ActionYear - MaintenanceBusObj.FinancialYear.GetFinancialYear(DateTime.Today));
              maintenanceData.Quantity = ConvertAdapter.ToDouble(importRow.GetDataField("Quantity").Data);
              if (importRow.GetDataField("Cost").Data == "Quantity multiplied by Unit Cost")
              {
                maintenanceData.Cost = maintenanceData.Quantity * ratesData.Cost;
              }
              else
              {
                maintenanceData.Cost = ConvertAdapter.ToDouble(importRow.GetDataField("Cost").Data);
                maintenanceData.CostOverride = !(maintenanceData.Cost == maintenanceData.Quantity * ratesData.Cost);
              }
              maintenanceData.ScaffoldCode = lookupScaffold.ScaffoldCode;
              maintenanceData.ScaffoldCost = ConvertAdapter.ToDouble(importRow.GetDataField("ScaffoldCost").Data);
              maintenanceData.ScaffoldQuantity = ConvertAdapter.ToInt16(importRow.GetDataField("ScaffoldQuantity").Data);
              maintenanceData.OriginalCost = maintenanceData.Cost;
              maintenanceData.OriginalScaffoldCost = maintenanceData.ScaffoldCost;
              // A rate with zero or negative Life is treated as 50 years, so the loop below always
              // moves forward.
              if (ratesData.Life <= 0)
              {
                ratesData.Life = 50;
              }
              // An ActionYear past the horizon is pulled back to the last horizon year and given
              // the long-life condition code. Because Life is at least 1, the loop then inserts
              // exactly one row.
              if (maintenanceData.ActionYear > DateTime.Today.Year + 50 - 1)
              {
                maintenanceData.ActionYear = ConvertAdapter.ToInt16(DateTime.Today.Year + 50 - 1);
                maintenanceData.ConditionCode = ratesDao.GetLongLifeConditionCode(server);
              }
              bool firstTime = true;
              // For example, with ActionYear this year + 10 and Life 30, rows are inserted for
              // this year + 10 and this year + 40; this year + 70 passes the + 49 limit and the
              // loop stops. An ActionYear far in the past produces one row per cycle up to the
              // horizon.
              while (maintenanceData.ActionYear <= DateTime.Today.Year + 50 - 1)
              {
                // The Original fields are reset before each insert, so every row in the series
                // starts with original values equal to its own.
                maintenanceData.OriginalActionYear = maintenanceData.ActionYear;
                maintenanceData.OriginalCompleted = maintenanceData.Completed;
                maintenanceDataCode++;
                maintenanceData.MaintenanceDataCode = maintenanceDataCode;
                maintenanceDao.CreateMaintenanceDataCopy(maintenanceData, server);
                // Each later row keeps the quantity, cost and scaffold values of the first and
                // moves forward by Life years.
                maintenanceData.ActionYear += ratesData.Life;
                // Only the first row keeps the file's condition, priority and completed flag.
                // Later rows get the first condition code if the first row was completed,
                // otherwise the default condition code, plus the first priority code and Completed
                // false.
                if (firstTime)
                {
                  // Subtracting Life again recovers the first row's ActionYear, which is used for
                  // the age calculation below when there is no installation date.
                  prevActionYear = maintenanceData.ActionYear - ratesData.Life;
                  if (maintenanceData.Completed)
                  {
                    maintenanceData.ConditionCode = ratesDao.GetFirstConditionCode(server);
                  }
                  else
                  {
                    maintenanceData.ConditionCode = ratesDao.GetDefaultConditionCode(server);
                  }
                  maintenanceData.Completed = false;
                  maintenanceData.PriorityCode = ratesDao.GetFirstPriorityCode(server);
                }
                firstTime = false;
              }
            }
            if (maintenanceHeader.ActionType == "Replace Only" || maintenanceHeader.ActionType == "Repair and Replace")
            {
              DecentHomesBusObj dhbo = new DecentHomesBusObj();
              string Age;
              // Age is a whole number of calendar years as a string. An installation year of this
              // year minus 12 gives "12", and this year or a later one gives "0". Without an
              // installation date, the first replacement year is used the same way.
              if (installationDate != null)
              {
                if (installationDate.Value.Year >= DateTime.Now.Year)
                {
                  Age = "0";
                }
                else
                {
                  Age = System.Convert.ToString(DateTime.Now.Year - installationDate.Value.Year);
                }
              }
              else
                Age = prevActionYear >= DateTime.Now.Year ? "0" : System.Convert.ToString(DateTime.Now.Year - prevActionYear);

              // UpdateDH2Data takes a list of property codes; only this row's property is passed,
              // together with the Replace rate's code.
              System.Collections.ArrayList arlPropertyCodes = new System.Collections.ArrayList();
              arlPropertyCodes.Add(maintenanceHeader.PropertyCode);
              dhbo.UpdateDH2Data(arlPropertyCodes, ratesDataCode, false, Age, false, server);
            }
            Transfer_Objects.History history = new Lifespan.Transfer_Objects.History();
            // An absent previous header means the row was inserted, logged as Append; otherwise it
            // is logged as Update. The before and after headers are passed to
            // GetChangesMaintenance for the change details.
            if (previousMaintenanceHeader == null)
            {
              history.Action = "Append";
              history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "New Planned Maintenance Record";
            }
            else
            {
              history.Action = "Update";
              history.ProcedureName = "Generic Import Property Surveys" + System.Environment.NewLine + "Edit Planned Maintenance Record";
            }
            history.TableName = "Surveys - Maintenance - Data";
            history.UPRN = importRow.GetDataField("UPRN").Data;
            history.Address = addressDao.GetAddress(maintenanceHeader.PropertyCode, server);
            history.RecordDescription = string.Empty;
            history.GetChangesMaintenance(previousMaintenanceHeader, maintenanceHeader);
            HistoryDao historyDao = new HistoryDao();
            historyDao.CreateHistory(history, server);
          }
        }

        // Recreation is reached only when every row has been processed without an exception.
        CreateIndicesAndRelationships(server);

        // This message and the Cancelled call come before Import shows its own completion message.
        MessageBox.Show("Done!");
        this.Cancelled();
      }

      catch (Exception exception)
      {
        throw exception;
      }
    }

    public void Export()
    {
      ReadDatabaseExportRows();

      WriteFileExportRows();

      System.Windows.Forms.MessageBox.Show("Done!");
    }

    /// <summary>
    /// Builds the export query and hands it to the base ReadDatabaseExportRows overload. The column
    /// aliases match the field names the import reads, such as Location, Component and
    /// WorkCompleted.
    /// </summary>
    protected void ReadDatabaseExportRows()
    {
      // CurrentMaterial comes from the data row's RatesHeaderCode, and ReplacementMaterial from
      // the header's. Style 103 formats InstallationDate as dd/mm/yyyy. The scaffold join is an
      // outer join, so rows with no matching scaffold still export with empty scaffold columns.
      // Only incomplete work with a condition other than 'X' is exported, in order of property,
      // header and action year.
      string sqlStatement = @"
select  
[Surveys - Properties].[UPRN], 
[Lookup - Rates Types].[Type], 
[Lookup - Maintenance Groups].MaintenanceGroup as Location, 
[Lookup - Rates Items].[Item] as Component, 
(
	select top 1 [Lookup - Rates Header].[Material]
	from [Lookup - Rates Header]
	where [Lookup - Rates Header].[RatesHeaderCode] = [Surveys - Maintenance - Data].[RatesHeaderCode]
) as CurrentMaterial,
[Lookup - Rates Header].[Material] as ReplacementMaterial, 
[Surveys - Maintenance - Data].[ActionType], 
[Lookup - Condition Codes].[Condition], 
[Lookup - Priority Codes].[Priority], 
[Surveys - Maintenance - Data].[ActionYear], 
[Surveys - Maintenance - Data].[Quantity], 
[Surveys - Maintenance - Data].[Cost], 
Convert(varchar, [Surveys - Maintenance - Header].[InstallationDate], 103) as InstallationDate, 
[Surveys - Maintenance - Header].[Status],
[Surveys - Maintenance - Header].[StatusComments],
[Lookup - Scaffold].[Location] as ScaffoldLocation,  
[Lookup - Scaffold].[Type] as ScaffoldType,  
[Lookup - Scaffold].[Height] as ScaffoldHeightBand,  
[Surveys - Maintenance - Data].[ScaffoldQuantity], 
[Surveys - Maintenance - Data].[ScaffoldCost], 
[Surveys - Maintenance - Data].[Completed] as WorkCompleted 

from [Surveys - Properties] 
inner join [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] 
inner join [Surveys - Maintenance - Data] ON [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
inner join [Lookup - Condition Codes] ON [Surveys - Maintenance - Data].[ConditionCode] = [Lookup - Condition Codes].[ConditionCode]  
inner join [Lookup - Priority Codes] ON [Surveys - Maintenance - Data].[PriorityCode] = [Lookup - Priority Codes].[PriorityCode]  
inner join [Lookup - Rates Header] as [Lookup - Rates Header] ON [Surveys - Maintenance - Header].RatesHeaderCode = [Lookup - Rates Header].RatesHeaderCode  
inner join [Lookup - Rates Items] ON [Lookup - Rates Items].RatesItemCode = [Surveys - Maintenance - Header].RatesItemCode     
inner join [Lookup - Rates Data] ON [Lookup - Rates Data].RatesDataCode = [Surveys - Maintenance - Data].RatesDataCode  
inner join [Lookup - Rates Groups] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Rates Header].RatesGroupCode  
inner join [Lookup - Rates Types] ON [Lookup - Rates Types].RatesTypeCode = [Lookup - Rates Groups].RatesTypeCode  
inner join [Lookup - Maintenance Groups] ON [Lookup - Maintenance Groups].MaintenanceGroupCode = [Surveys - Maintenance - Data].MaintenanceGroupCode  
left outer join [Lookup - Scaffold] ON [Surveys - Maintenance - Data].ScaffoldCode = [Lookup - Scaffold].ScaffoldCode

where 

([Completed] = 0 or [Completed] is null)
and [Lookup - Condition Codes].[Condition] <> 'X'
and [Surveys - Properties].[PropertyCode] IN  " + this.PropertyCodeInCriteria + @"

order by 
[Surveys - Properties].[PropertyCode],
[Surveys - Maintenance - Data].[MaintenanceHeaderCode],
[Surveys - Maintenance - Data].[ActionYear]
                ";

      this.ReadDatabaseExportRows(sqlStatement);
    }

    #region Build_Mobile

    /// <summary>
    /// Recreates, in the order counter, relationships, indexes, the objects that
    /// DeleteIndicesAndRelationships dropped on the two maintenance tables. The column lists mirror
    /// the delete method, so a column added to one should be added to the other.
    /// </summary>
    private void CreateIndicesAndRelationships(SQLServer server)
    {
      string tableName = "Surveys - Maintenance - Header";

      CreateCounter(tableName, "MaintenanceHeaderCode", server);

      CreateRelationship("Surveys - Properties", tableName, server);
      CreateRelationship("Lookup - Rates Header", tableName, "RatesHeaderCode", server);

      CreateIndex(tableName, "PropertyCode", server);
      CreateIndex(tableName, "MaintenanceGroupCode", server);
      CreateIndex(tableName, "RatesItemCode", server);
      CreateIndex(tableName, "RatesHeaderCode", server);
      CreateIndex(tableName, "RatesHeaderCodeCurrent", server);
      CreateIndex(tableName, "RatesHeaderCodeReplacement", server);
      CreateIndex(tableName, "ActionType", server);

      tableName = "Surveys - Maintenance - Data";

      CreateCounter(tableName, "MaintenanceDataCode", server);

      CreateRelationship("Lookup - Rates Data", tableName, "RatesDataCode", server);
      CreateRelationship("Lookup - Condition Codes", tableName, "ConditionCode", server);
      CreateRelationship("Lookup - Priority Codes", tableName, "PriorityCode", server);

      // Only this index is created with the longer overload, passing an index name and a true
      // flag. The other indexes use the short form.
      CreateIndex(tableName, "MaintenanceDataCode", "MaintenanceDataCode", true, server);
      CreateIndex(tableName, "PropertyCode", server);
      CreateIndex(tableName, "MaintenanceGroupCode", server);
      CreateIndex(tableName, "RatesItemCode", server);
      CreateIndex(tableName, "RatesHeaderCode", server);
      CreateIndex(tableName, "MaintenanceHeaderCode", server);
      CreateIndex(tableName, "ActionType", server);
      CreateIndex(tableName, "ActionYear", server);
      CreateIndex(tableName, "ConditionCode", server);
      CreateIndex(tableName, "PriorityCode", server);
      CreateIndex(tableName, "ActionType", server);
      CreateIndex(tableName, "Category1Code", server);
      CreateIndex(tableName, "Category2Code", server);
      CreateIndex(tableName, "Category3Code", server);
      CreateIndex(tableName, "Category4Code", server);
      CreateIndex(tableName, "ElementCode", server);
      CreateIndex(tableName, "SubelementCode", server);
    }

    /// <summary>
    /// Drops the counters, relationships and indexes on both maintenance tables so that
    /// ImportIntoDatabase can insert rows and set explicit codes. It runs before the first insert
    /// and is paired with CreateIndicesAndRelationships afterwards.
    /// </summary>
    private void DeleteIndicesAndRelationships(SQLServer server)
    {
      string tableName = "Surveys - Maintenance - Header";

      DeleteCounter(tableName, "MaintenanceHeaderCode", server);

      // Relationships are dropped by table pair only, while two of the matching create calls also
      // name the linking column.
      DeleteRelationship("Surveys - Properties", tableName, server);
      DeleteRelationship("Lookup - Rates Header", tableName, server);

      DeleteIndex(tableName, "PropertyCode", server);
      DeleteIndex(tableName, "MaintenanceGroupCode", server);
      DeleteIndex(tableName, "RatesItemCode", server);
      DeleteIndex(tableName, "RatesHeaderCode", server);
      DeleteIndex(tableName, "RatesHeaderCodeCurrent", server);
      DeleteIndex(tableName, "RatesHeaderCodeReplacement", server);
      DeleteIndex(tableName, "ActionType", server);

      tableName = "Surveys - Maintenance - Data";

      DeleteCounter(tableName, "MaintenanceDataCode", server);

      DeleteRelationship("Lookup - Rates Data", tableName, server);
      DeleteRelationship("Lookup - Condition Codes", tableName, server);
      DeleteRelationship("Lookup - Priority Codes", tableName, server);

      DeleteIndex(tableName, "MaintenanceDataCode", server);
      DeleteIndex(tableName, "PropertyCode", server);
      DeleteIndex(tableName, "MaintenanceGroupCode", server);
      DeleteIndex(tableName, "RatesItemCode", server);
      DeleteIndex(tableName, "RatesHeaderCode", server);
      DeleteIndex(tableName, "MaintenanceHeaderCode", server);
      DeleteIndex(tableName, "ActionType", server);
      DeleteIndex(tableName, "ActionYear", server);
      DeleteIndex(tableName, "ConditionCode", server);
      DeleteIndex(tableName, "PriorityCode", server);
      DeleteIndex(tableName, "ActionType", server);
      DeleteIndex(tableName, "Category1Code", server);
      DeleteIndex(tableName, "Category2Code", server);
      DeleteIndex(tableName, "Category3Code", server);
      DeleteIndex(tableName, "Category4Code", server);
      DeleteIndex(tableName, "ElementCode", server);
      DeleteIndex(tableName, "SubelementCode", server);
    }

    #endregion
  }
}
