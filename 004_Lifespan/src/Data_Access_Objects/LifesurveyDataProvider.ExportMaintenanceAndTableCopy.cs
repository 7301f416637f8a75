/*
 * Copies survey data from the central SQL Server database into local SQL Server Compact .sdf files
 * under LocalPath, and runs the reverse import. Most tables go through CopyTableFromSQLToSDF,
 * which first builds a CE table from the schema of a one-row form of the source query and then
 * bulk-inserts the query's rows with data adapters. Maintenance is flattened by hand instead: each
 * header row and its first open repair and replace rows become one CE row. Other helpers create
 * the signature and settings tables, add Validated columns and reset Updated flags. ImportSDFToSQL
 * counts progress steps, optionally pulls the .sdf files from the device, then checks them in turn
 * and returns early if any check fails before loading and copying tables into SQL Server.
 */
#region Imports
using System;
using System.IO;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlServerCe;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Business_Objects;
using System.Windows.Forms;
#endregion

namespace Lifespan.Data_Access_Objects {
public partial class LifesurveyDataProvider {
  #region Maintenance
  /// <summary>
  /// Writes one lsSurveysMaintenance row per maintenance header, with repair and replace details
  /// held in fixed columns. A header can have any number of data rows, so the matching rows are
  /// looked up in memory rather than joined in SQL. When CopyData is false, only the empty table is
  /// created.
  /// </summary>
  private void CopyMaintenanceFromSqlToSDF(bool CopyData) {
    //A simple straight copy will not work due to varibale number of entries in sub tables so a special routine is required

    SQLServer SqlLifespan = Lifespan.Core.Utilities.CreateSqlServer();
    string Sql;
    string targetSdfTableName = "lsSurveysMaintenance";
    string databaseName = "surveys";
    string connectionString = "Data Source=" + System.IO.Path.Combine(this.LocalPath, databaseName + @".sdf");
    SQLCeServer sdfdb = new SQLCeServer(connectionString);

    try {
      Sql = @"select top 1 [Surveys - Maintenance - Header].MaintenanceHeaderCode, [Surveys - Maintenance - Header].PropertyCode, [Lookup - Rates Groups].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Maintenance Groups].MaintenanceGroupCode, [Surveys - Maintenance - Header].RatesItemCode, [Surveys - Maintenance - Header].RatesHeaderCode, [Surveys - Maintenance - Header].ActionType, [Surveys - Maintenance - Data].RatesDataCode as RepairRatesDataCode, [Surveys - Maintenance - Data].ConditionCode as RepairConditionCode, [Surveys - Maintenance - Data].PriorityCode as RepairPriorityCode, [Surveys - Maintenance - Data].Quantity as RepairQuantity, [Surveys - Maintenance - Data].CostOverride as RepairCostOverride, [Surveys - Maintenance - Data].Cost as RepairCost, [Surveys - Maintenance - Data].ScaffoldCode as RepairScaffoldCode, [Surveys - Maintenance - Data].ScaffoldQuantity as RepairScaffoldQuantity, [Surveys - Maintenance - Data].ScaffoldCost as RepairScaffoldCost, [Surveys - Maintenance - Data].RatesHeaderCode as ReplaceRatesHeaderCode, [Surveys - Maintenance - Data].RatesDataCode as ReplaceRatesDataCode, [Surveys - Maintenance - Data].ConditionCode as ReplaceConditionCode, [Surveys - Maintenance - Data].PriorityCode as ReplacePriorityCode, [Surveys - Maintenance - Data].RemainingLife as ReplaceRemainingLife, [Surveys - Maintenance - Data].Quantity as ReplaceQuantity, [Surveys - Maintenance - Data].CostOverride as ReplaceCostOverride, [Surveys - Maintenance - Data].Cost as ReplaceCost, [Surveys - Maintenance - Data].ScaffoldCode as ReplaceScaffoldCode, [Surveys - Maintenance - Data].ScaffoldQuantity as ReplaceScaffoldQuantity, [Surveys - Maintenance - Data].ScaffoldCost as ReplaceScaffoldCost, [Surveys - Maintenance - Data].Completed as ReplaceCompleted, [Surveys - Maintenance - Header].[Updated], [Surveys - Maintenance - Header].[SurveyorName], [Surveys - Maintenance - Header].[SurveyDate], [Surveys - Maintenance - Header].[InstallationDate], [Surveys - Maintenance - Header].[Status], [Surveys - Maintenance - Header].[StatusComments] from [Surveys - Maintenance - Header] inner join [Surveys - Maintenance - Data]  on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Data].[MaintenanceHeaderCode] inner join [Lookup - Maintenance Groups] on [Surveys - Maintenance - Header].MaintenanceGroupCode = [Lookup - Maintenance Groups].MaintenanceGroupCode inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode";
      UpdateProgress(targetSdfTableName + @": Creating Schema", true);
      CopyTableStructureFromSQLToSDF(Sql, targetSdfTableName, databaseName);

      // Returning here still runs the finally block, so the CE connection is disposed.
      if (!CopyData) {
        return;
      }

      // Header rows are limited by SelectionCriteria through the join to Surveys - Properties. The
      // nested INNER JOIN ... ON ... ON form pairs each ON with the join that opened before it.
      Sql = "SELECT [Surveys - Maintenance - Header].MaintenanceHeaderCode, [Surveys - Maintenance - Header].PropertyCode, [Lookup - Rates Groups].RatesTypeCode, [Lookup - Rates Groups].RatesGroupCode, [Lookup - Maintenance Groups].MaintenanceGroupCode, [Surveys - Maintenance - Header].RatesItemCode, [Surveys - Maintenance - Header].RatesHeaderCode, [Surveys - Maintenance - Header].ActionType, [Surveys - Maintenance - Header].[Updated], [Surveys - Maintenance - Header].[SurveyorName], [Surveys - Maintenance - Header].[SurveyDate] FROM [Surveys - Properties] INNER JOIN [Lookup - Rates Groups] INNER JOIN [Surveys - Maintenance - Header] INNER JOIN [Lookup - Maintenance Groups] ON [Surveys - Maintenance - Header].MaintenanceGroupCode = [Lookup - Maintenance Groups].MaintenanceGroupCode ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode ON [Surveys - Properties].PropertyCode = [Surveys - Maintenance - Header].PropertyCode where " + SelectionCriteria;
      DataTable headerTable = SqlLifespan.GetDataTable(Sql);
      // Loads every data row for the selected properties in one query. Each header then filters
      // this table in memory instead of querying again.
      Sql = "SELECT [Surveys - Maintenance - Data].MaintenanceHeaderCode, [Surveys - Maintenance - Data].ActionType, [Surveys - Maintenance - Data].ActionYear, [Surveys - Maintenance - Data].RemainingLife, [Surveys - Maintenance - Data].RatesHeaderCode, [Surveys - Maintenance - Data].RatesDataCode, [Surveys - Maintenance - Data].ConditionCode, [Surveys - Maintenance - Data].PriorityCode, [Surveys - Maintenance - Data].Quantity, [Surveys - Maintenance - Data].CostOverride, [Surveys - Maintenance - Data].Cost, [Surveys - Maintenance - Data].ScaffoldCode, [Surveys - Maintenance - Data].ScaffoldCost, [Surveys - Maintenance - Data].ScaffoldQuantity, [Surveys - Maintenance - Data].Completed FROM [Surveys - Properties] INNER JOIN [Surveys - Maintenance - Data] ON [Surveys - Properties].PropertyCode = [Surveys - Maintenance - Data].PropertyCode where " + SelectionCriteria;
      DataTable dataTable = SqlLifespan.GetDataTable(Sql);

      //construct insert step base
      string InsertSqlBase = "insert into [" + targetSdfTableName + "] (MaintenanceHeaderCode, PropertyCode, RatesTypeCode, RatesGroupCode, MaintenanceGroupCode, RatesItemCode, RatesHeaderCode, ActionType, RepairRatesDataCode, RepairConditionCode, RepairPriorityCode, RepairQuantity, RepairCostOverride, RepairCost, RepairScaffoldCode, RepairScaffoldQuantity, RepairScaffoldCost, ReplaceRatesHeaderCode, ReplaceRatesDataCode, ReplaceConditionCode, ReplacePriorityCode, ReplaceRemainingLife, ReplaceQuantity, ReplaceCostOverride, ReplaceCost, ReplaceScaffoldCode, ReplaceScaffoldQuantity, ReplaceScaffoldCost, ReplaceCompleted, Updated, SurveyorName, SurveyDate )";
      UpdateProgress(targetSdfTableName + @": Inserting Data", true);
      for (int x = 0; x < headerTable.Rows.Count; x++) {
        DataRow HeaderRow = headerTable.Rows[x];

        LifesurveyMaintenance Maintenance = new LifesurveyMaintenance();
        Maintenance.PropertyCode = ConvertAdapter.ToInt64(HeaderRow["PropertyCode"]);
        Maintenance.MaintenanceHeaderCode = ConvertAdapter.ToInt64(HeaderRow["MaintenanceHeaderCode"]);
        Maintenance.RatesTypeCode = ConvertAdapter.ToInt64(HeaderRow["RatesTypeCode"]);
        Maintenance.RatesGroupCode = ConvertAdapter.ToInt64(HeaderRow["RatesGroupCode"]);
        Maintenance.MaintenanceGroupCode = ConvertAdapter.ToInt64(HeaderRow["MaintenanceGroupCode"]);
        Maintenance.RatesItemCode = ConvertAdapter.ToInt64(HeaderRow["RatesItemCode"]);
        Maintenance.RatesHeaderCode = ConvertAdapter.ToInt64(HeaderRow["RatesHeaderCode"]);
        Maintenance.ActionType = HeaderRow["ActionType"].ToString();
        Maintenance.Updated = ConvertAdapter.ToBoolean(HeaderRow["Updated"]);
        Maintenance.SurveyorName = ConvertAdapter.ToString(HeaderRow["SurveyorName"]);
        Maintenance.SurveyDate = ConvertAdapter.ToNullableDateTime(HeaderRow["SurveyDate"]);
        // Defaults that are kept when the header's action type excludes repair or replace, or when
        // no open action row matches.
        Maintenance.RepairRatesDataCode = 0;
        Maintenance.RepairConditionCode = 0;
        Maintenance.RepairPriorityCode = 0;
        Maintenance.RepairQuantity = 0;
        Maintenance.RepairCostOverride = false;
        Maintenance.RepairCost = 0;
        Maintenance.RepairScaffoldCode = "0.00.0";
        Maintenance.RepairScaffoldQuantity = 0;
        Maintenance.RepairScaffoldCost = 0;
        Maintenance.ReplaceRatesHeaderCode = 0;
        Maintenance.ReplaceRatesDataCode = 0;
        Maintenance.ReplaceConditionCode = 0;
        Maintenance.ReplacePriorityCode = 0;
        Maintenance.ReplaceRemainingLife = 0;
        Maintenance.ReplaceQuantity = 0;
        Maintenance.ReplaceCostOverride = false;
        Maintenance.ReplaceCost = 0;
        Maintenance.ReplaceScaffoldCode = "0.00.0";
        Maintenance.ReplaceScaffoldQuantity = 0;
        Maintenance.ReplaceScaffoldCost = 0;
        Maintenance.ReplaceCompleted = false;

        bool DoRepair = false;
        bool DoReplace = false;

        // Only these three exact strings enable a lookup. Any other ActionType, including an empty
        // one, leaves both flags false and inserts the header with defaults only.
        switch (Maintenance.ActionType) {
          case @"Repair and Replace":
            DoRepair = true;
            DoReplace = true;
            break;
          case @"Replace Only":
            DoRepair = false;
            DoReplace = true;
            break;
          case @"Repair Only":
            DoRepair = true;
            DoReplace = false;
            break;
        }

        DataRow[] CheckActions;
        if (DoRepair) {
          // Selects this header's uncompleted Repair rows in ascending ActionYear order. Only the
          // first row, the earliest open repair, is copied. Later years are dropped.
          CheckActions = dataTable.Select("MaintenanceHeaderCode = " + Maintenance.MaintenanceHeaderCode + " AND ActionType = 'Repair' AND Completed = 0", "ActionYear ASC");
          if (CheckActions.Length > 0) {
            Maintenance.RepairRatesDataCode = ConvertAdapter.ToInt64(CheckActions[0]["RatesDataCode"]);
            Maintenance.RepairConditionCode = ConvertAdapter.ToInt64(CheckActions[0]["ConditionCode"]);
            Maintenance.RepairPriorityCode = ConvertAdapter.ToInt64(CheckActions[0]["PriorityCode"]);
            Maintenance.RepairQuantity = ConvertAdapter.ToDouble(CheckActions[0]["Quantity"]);
            Maintenance.RepairCostOverride = ConvertAdapter.ToBoolean(CheckActions[0]["CostOverride"]);
            Maintenance.RepairCost = ConvertAdapter.ToDouble(CheckActions[0]["Cost"]);
            Maintenance.RepairScaffoldCode = CheckActions[0]["ScaffoldCode"].ToString();
            Maintenance.RepairScaffoldQuantity = ConvertAdapter.ToInt32(CheckActions[0]["ScaffoldQuantity"]);
            Maintenance.RepairScaffoldCost = ConvertAdapter.ToDouble(CheckActions[0]["ScaffoldCost"]);
          }
        }
        if (DoReplace) {
          // Same lookup for uncompleted Replace rows. Unlike repair, the replace side also carries
          // its own RatesHeaderCode.
          CheckActions = dataTable.Select("MaintenanceHeaderCode = " + Maintenance.MaintenanceHeaderCode + " AND ActionType = 'Replace' AND Completed = 0", "ActionYear ASC");
          if (CheckActions.Length > 0) {
            Maintenance.ReplaceRatesHeaderCode = ConvertAdapter.ToInt64(CheckActions[0]["RatesHeaderCode"]);
            Maintenance.ReplaceRatesDataCode = ConvertAdapter.ToInt64(CheckActions[0]["RatesDataCode"]);
            Maintenance.ReplaceConditionCode = ConvertAdapter.ToInt64(CheckActions[0]["ConditionCode"]);
            Maintenance.ReplacePriorityCode = ConvertAdapter.ToInt64(CheckActions[0]["PriorityCode"]);
            // Remaining life is the action year minus the current financial year. An action three
            // years ahead gives 3. One year behind gives -1, which the next check clamps to 0.
            Maintenance.ReplaceRemainingLife = ConvertAdapter.ToInt32(CheckActions[0]["ActionYear"]) - Convert.ToInt16(MaintenanceBusObj.FinancialYear.GetFinancialYear(DateTime.Today));
            if (Maintenance.ReplaceRemainingLife < 0) {
              Maintenance.ReplaceRemainingLife = 0;
            }
            Maintenance.ReplaceQuantity = ConvertAdapter.ToDouble(CheckActions[0]["Quantity"]);
            Maintenance.ReplaceCostOverride = ConvertAdapter.ToBoolean(CheckActions[0]["CostOverride"]);
            Maintenance.ReplaceCost = ConvertAdapter.ToDouble(CheckActions[0]["Cost"]);
            Maintenance.ReplaceScaffoldCode = CheckActions[0]["ScaffoldCode"].ToString();
            Maintenance.ReplaceScaffoldQuantity = ConvertAdapter.ToInt32(CheckActions[0]["ScaffoldQuantity"]);
            Maintenance.ReplaceScaffoldCost = ConvertAdapter.ToDouble(CheckActions[0]["ScaffoldCost"]);
          }
        }
        // The value order must match the column list in InsertSqlBase one for one. Text passes
        // through SafeSqlLiteral inside quotes, booleans through ConvertBooleanToBit, and the
        // nullable survey date through ConvertDateSqlString.
        Sql = InsertSqlBase + " values (" + Maintenance.MaintenanceHeaderCode + ", " + Maintenance.PropertyCode + ", " + Maintenance.RatesTypeCode + ", " + Maintenance.RatesGroupCode + ", " + Maintenance.MaintenanceGroupCode + ", " + Maintenance.RatesItemCode + ", " + Maintenance.RatesHeaderCode + ", '" + SqlHelpers.SafeSqlLiteral(Maintenance.ActionType) + "', " + Maintenance.RepairRatesDataCode + ", " + Maintenance.RepairConditionCode + ", " + Maintenance.RepairPriorityCode + ", " + Maintenance.RepairQuantity + ", " + SqlHelpers.ConvertBooleanToBit(Maintenance.RepairCostOverride) + ", " + Maintenance.RepairCost + ", '" + SqlHelpers.SafeSqlLiteral(Maintenance.RepairScaffoldCode) + "', " + Maintenance.RepairScaffoldQuantity + ", " + Maintenance.RepairScaffoldCost + ", " + Maintenance.ReplaceRatesHeaderCode + ", " + Maintenance.ReplaceRatesDataCode + ", " + Maintenance.ReplaceConditionCode + ", " + Maintenance.ReplacePriorityCode + ", " + Maintenance.ReplaceRemainingLife + ", " + Maintenance.ReplaceQuantity + ", " + SqlHelpers.ConvertBooleanToBit(Maintenance.ReplaceCostOverride) + ", " + Maintenance.ReplaceCost + ", '" + SqlHelpers.SafeSqlLiteral(Maintenance.ReplaceScaffoldCode) + "', " + Maintenance.ReplaceScaffoldQuantity + ", " + Maintenance.ReplaceScaffoldCost + ", " + SqlHelpers.ConvertBooleanToBit(Maintenance.ReplaceCompleted) + ", " + SqlHelpers.ConvertBooleanToBit(Maintenance.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(Maintenance.SurveyorName) + "', " + SqlHelpers.ConvertDateSqlString(Maintenance.SurveyDate) + ")";
        // One insert statement is executed per header row.
        sdfdb.Execute(Sql);
      }
    }
    catch (Exception Ex) {
      throw Ex;
    }
    finally {
      // Runs on every path, including the CopyData early return and a rethrown exception.
      sdfdb.Dispose();
    }
  }
  #endregion

  #region Signatures
  /// <summary>
  /// Signatures have no SQL source query, so this table is defined directly: property code,
  /// declaration text and signature image.
  /// </summary>
  private void CreateSignatureTableStructureInSDF() {
    string sql = string.Empty;

    SQLCeServer sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys" + @".sdf"));

    try {

      sql = "create table [lsSurveysSignature] (PropertyCode int, Declaration ntext, Signature image )";
      sdfdb.Execute(sql);

    }
    catch (Exception ex) {
      // The DataAccessException keeps the failing statement alongside the provider error.
      throw new Exception("Unable to Export Structure for table, 'lsSurveysSignature' to " + "surveys" + ".sdf database.", new DataAccessException(sql, ex));
    }
    finally {
      sdfdb.Dispose();
    }
  }
  #endregion


  #region Template flags
  /// <summary>
  /// Adds a nullable Validated bit column to two address tables that must already exist in
  /// surveys.sdf.
  /// </summary>
  private void CreateTemplateFlagsInSDF() {
    string sql = string.Empty;

    SQLCeServer sdfdb = new SQLCeServer();
    try {
      sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys" + @".sdf"));
      sql = @"alter table [lsAddressAddresses] add Validated bit";
      sdfdb.Execute(sql);

      // The first connection is disposed and a new one is opened before the second alter. The
      // finally disposes whichever instance is current.
      sdfdb.Dispose();
      sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys" + @".sdf"));
      sql = @"alter table [lsSurveysAddresses] add Validated bit";
      sdfdb.Execute(sql);
    }
    catch (Exception ex) {
      // sql still holds the statement that failed, so the error shows which table could not be
      // altered.
      throw new Exception("Unable to add template validation flags to " + "surveys" + ".sdf database.", new DataAccessException(sql, ex));
    }
    finally {
      sdfdb.Dispose();
    }
  }
  #endregion

  /// <summary>
  /// Sets Updated to 0 on every row of nine surveys.sdf tables and the RdSAP table in lsEPC.sdf.
  /// </summary>
  private void ClearPartialSurveyUpdatedFlagsInSDF() {
    SQLCeServer sdfdb = new SQLCeServer();
    try {
      sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys" + @".sdf"));
      sdfdb.Execute("update [lsAddressAddresses] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysAsbestos] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysPropertyAttributes] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysDecentHomes] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysWHQS] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysHHSRS] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysPhotos] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysMaintenance] set [Updated] = 0");
      sdfdb.Execute(@"update [lsSurveysSpecialist] set [Updated] = 0");
      sdfdb.Dispose();
      // The RdSAP table lives in a separate database, so the connection is replaced. If lsEPC.sdf
      // cannot be opened or updated, the surveys.sdf resets above have already been executed.
      sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "lsEPC" + @".sdf"));
      sdfdb.Execute(@"update [P_Data_RDSAP] set [Updated] = 0");
    }
    catch(Exception ex) {
      throw new Exception("Unable to add clear partial flags to " + "surveys" + ".sdf database.", ex);
    }
    finally {
      sdfdb.Dispose();
    }
  }

  #region Settings
  /// <summary>
  /// Creates a name/value Settings table in surveys.sdf and stores three values: the SQL database
  /// name, the custom prompt and the Lifesurvey database version. Each value is held as
  /// nvarchar(100).
  /// </summary>
  private void CreateSettingsTableInSDF() {
    string sql = string.Empty;

    SQLCeServer sdfdb = new SQLCeServer("Data Source=" + Path.Combine(this.LocalPath, "surveys" + @".sdf"));

    try {

      sql = @"create table [Settings] (Name nvarchar(100), Value nvarchar(100))";
      sdfdb.Execute(sql);
      sql = @"insert into [Settings] (Name, Value) values ('LifespanDatabaseName', '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLDatabase) + @"');";
      sdfdb.Execute(sql);
      sql = @"insert into [Settings] (Name, Value) values ('LifesurveyCustomPrompt', '" + SqlHelpers.SafeSqlLiteral(SystemSettings.LifesurveyCustomPrompt) + @"');";
      sdfdb.Execute(sql);
      sql = @"insert into [Settings] (Name, Value) values ('LifesurveyDatabaseVersion', '" + SqlHelpers.SafeSqlLiteral(Lifespan.Core.Utilities.LifesurveyDatabaseVersion.ToString()) + @"');";
      sdfdb.Execute(sql);
    }
    catch (Exception ex) {
      throw new Exception("Unable to export 'Settings' table to " + "surveys" + ".sdf database.", new DataAccessException(sql, ex));
    }
    finally {
      sdfdb.Dispose();
    }
  }
  #endregion

  #region Export Methods

  /// <summary>
  /// Convenience overload that always copies data as well as structure.
  /// </summary>
  private void CopyTableFromSQLToSDF(string sql, string TargetSdfTableName, string DatabaseName) {
    CopyTableFromSQLToSDF(sql, TargetSdfTableName, DatabaseName, true);
  }
  /// <summary>
  /// Always creates the table. "Inserting Data" is reported before CopyData is checked, so it also
  /// appears when only the structure is made.
  /// </summary>
  private void CopyTableFromSQLToSDF(string sql, string TargetSdfTableName, string DatabaseName, bool CopyData) {
    try {
      UpdateProgress(TargetSdfTableName + @": Creating Schema", true);
      CopyTableStructureFromSQLToSDF(sql, TargetSdfTableName, DatabaseName);
      UpdateProgress(TargetSdfTableName + @": Inserting Data", true);
      if (CopyData) {
        CopyTableDataFromSQLToSDF(sql, TargetSdfTableName, DatabaseName);
      }
    }
    catch (Exception ex) {
      throw ex;
    }
  }

  /// <summary>
  /// Derives a CE create table statement from the column schema of the source query and executes it
  /// in DatabaseName.sdf.
  /// </summary>
  private void CopyTableStructureFromSQLToSDF(string sqlIn, string TargetSdfTableName, string DatabaseName) {
    DataTable schema;
    SQLServer SqlLifespan;
    string TableName;
    string sql;
    try {
      SqlLifespan = Lifespan.Core.Utilities.CreateSqlServer();
      //construct select string
      //Now select top 1 rows from sql query

      if (!sqlIn.ToLowerInvariant().StartsWith(@"select top 1")) {
        if (sqlIn.ToLowerInvariant().StartsWith(@"select distinct")) {
          TableName = sqlIn.Substring(15);
        }
        else {
          TableName = sqlIn.Substring(6);
        }
        sqlIn = @"select top 1 " + TableName;
      }

      // Each schema row describes one result column; only ColumnName, DataTypeName and ColumnSize
      // are used below.
      schema = SqlLifespan.GetSchemaTable(sqlIn);
    }
    catch (Exception ex) {
      throw new Exception("Unable to obtain schema table for " + TargetSdfTableName, ex);
    }

    string connectionString = "Data Source=" + Path.Combine(this.LocalPath, DatabaseName + ".sdf");

    SQLCeServer sdfdb = new SQLCeServer(connectionString);

    sql = string.Empty;
    try {
      sql = @"create table [" + TargetSdfTableName + @"] (";
      int i = 0;
      string dataTypeName;
      foreach (DataRow row in schema.Rows) {
        // SQL Server Compact has no varchar or text types, so these map to their Unicode forms,
        // and decimal is written as numeric.
        dataTypeName = row["DataTypeName"].ToString().ToLowerInvariant();
        if (dataTypeName.Equals(@"varchar"))
          dataTypeName = @"nvarchar";
        if (dataTypeName.Equals(@"text"))
          dataTypeName = @"ntext";
        if (dataTypeName.Equals(@"decimal"))
          dataTypeName = @"numeric";
        // Skips a column whose name and type already appear in the statement, so repeated columns
        // from joined tables are created once.
        if (!sql.Contains(@"[" + row["ColumnName"] + "] " + dataTypeName)) {
          sql += @"[" + row["ColumnName"] + "] " + dataTypeName;
          // A size is appended only for types outside this fixed list and only when ColumnSize is
          // positive. For example, an nvarchar column of size 50 becomes "[Name] nvarchar(50),".
          if (dataTypeName != @"datetime" && dataTypeName != @"bit" && dataTypeName != @"int" && dataTypeName != @"smallint" && dataTypeName != @"float" && dataTypeName != @"ntext" && dataTypeName != @"image" && Convert.ToInt32(row["ColumnSize"]) > 0)
            sql += @"(" + row["ColumnSize"] + ")";

          sql += ",";
          i++;
        }
      }
      // Drops the comma after the last column before the list is closed.
      sql = sql.Remove(sql.Length - 1);
      sql += ")";
      sdfdb.Execute(sql);
    }
    catch (Exception ex) {
      throw new Exception("Unable to Export Structure for table, '" + TargetSdfTableName + "' to " + DatabaseName + ".sdf database.", new DataAccessException(sql, ex));
    }
    finally {
      sdfdb.Dispose();
    }
  }

  /// <summary>
  /// Runs the source query against SQL Server and inserts every returned row into the existing CE
  /// table of the same name. The query's column names must match the CE columns built from the same
  /// query, because the insert command is generated from the CE table.
  /// </summary>
  private void CopyTableDataFromSQLToSDF(string sql, string TargetSdfTableName, string DatabaseName) {
    SqlConnection SqlConn = new SqlConnection("Data Source=" + SystemSettings.SQLServer + @";user=lifespan;pwd=<PASSWORD>;Initial Catalog=" + SystemSettings.SQLDatabase + @";");
    SqlCeConnection SQLCeConn = new SqlCeConnection("Data Source=" + Path.Combine(this.LocalPath, DatabaseName + ".sdf"));

    try {
      SqlDataAdapter SqlAdapt = new SqlDataAdapter(sql, SqlConn);
      SqlAdapt.SelectCommand.CommandTimeout = 0; //no Timeout on large tables
      // With AcceptChangesDuringFill false, filled rows stay in the Added state.
      // SqlCeDataAdapter.Update then issues an insert for each of them; accepted rows would be
      // Unchanged and nothing would be written.
      SqlAdapt.AcceptChangesDuringFill = false; // do not accept changes since the # column contains values

      DataTable dataTable = new DataTable();

      SqlAdapt.Fill(dataTable);
      SqlAdapt.Dispose();

      if (dataTable == null) {
        throw new Exception("No data was returned from SQL database");
      }


      // Initialize the SqlCeDataAdapter
      // Note because a SELECT command with no WHERE clause is used, 
      // we do not specify any InsertCommand, DeleteCommand or UpdateCommand,
      // because a SqlCeCommandBuilder will be used.
      SqlCeDataAdapter SQLCeAdapter = new SqlCeDataAdapter("SELECT * FROM [" + TargetSdfTableName + "]", SQLCeConn);


      // Create the SqlCeCommandBuilder to generate
      // the InsertCommand automatically
      SqlCeCommandBuilder cb = new SqlCeCommandBuilder(SQLCeAdapter);
      // The command builder generates the insert from the CE table's SELECT * columns. Those
      // columns came from the same source query, which is why the two adapters line up.
      SQLCeAdapter.InsertCommand = cb.GetInsertCommand();
      SQLCeAdapter.InsertCommand.CommandTimeout = 0; //no Timeout on large tables
      // Now insert rows 
      SQLCeAdapter.Update(dataTable);

      SQLCeAdapter.Dispose();
      cb.Dispose();
      dataTable.Dispose();

      // Closed here on success. The finally block repeats the close in its own try so that a
      // failing close cannot hide the export error.
      if (SqlConn.State != ConnectionState.Closed) {
        SqlConn.Close();
      }
      if (SQLCeConn.State != ConnectionState.Closed) {
        SQLCeConn.Close();
      }
    }
    catch (Exception ex) {
      throw new Exception("Unable to Export Data for table, '" + TargetSdfTableName + "' to " + DatabaseName + ".sdf database.", ex);
    }
    finally {
      try {
        if (SqlConn.State != ConnectionState.Closed) {
          SqlConn.Close();
        }
      }
      catch { }
      try {
        if (SQLCeConn.State != ConnectionState.Closed) {
          SQLCeConn.Close();
        }
      }
      catch { }
    }
  }

  #endregion
  #region Import Methods

  /// <summary>
  /// Runs an import: sets up overall progress, optionally copies the .sdf files from the device
  /// and, when ImportIntoLifespan is set, checks them and copies their tables into SQL Server.
  /// </summary>
  public void ImportSDFToSQL() {
    try {
      // Each selected option counts as one progress step, except ImportIntoLifespan, which adds
      // 11. For example, CopyFromDevice, ImportIntoLifespan, CopyAsbestos and CopyPhotographs give
      // 1 + 11 + 1 + 1 = 14.
      int stepCount = 0;

      if (ClearLog)
        stepCount++;
      if (CopyFromDevice)
        stepCount++;
      if (ImportIntoLifespan) {
        stepCount += 11;
      }
      if (CopyPropertyAttributes) {
        stepCount++;
      }
      if (CopyDecentHomes) {
        stepCount++;
      }
      if (CopyPlannedMaintenance) {
        stepCount++;
      }
      if (CopySpecialistSurveys) {
        stepCount++;
      }
      if (CopyAsbestos) {
        stepCount++;
      }
      if (CopyHhsrs) {
        stepCount++;
      }
      if (CopyPhotographs) {
        stepCount++;
      }
      if (CopySignatures) {
        stepCount++;
      }
      if (CopyRdSAP) {
        stepCount++;
      }
      if (CopyFire) {
        stepCount++;
      }

      ResetOverallProgress(stepCount, 1);
      if (CopyFromDevice) {
        this.CopySDFDatabasesFromDevice();
      }
      // Without ImportIntoLifespan, the run ends after the device copy.
      if (!ImportIntoLifespan) {
        return;
      }
      // A missing surveys.sdf is an error right after a device copy. Otherwise the user is told
      // where to put it and the import stops.
      if (!File.Exists(Path.Combine(this.LocalPath, "surveys" + @".sdf"))) {
        if (CopyFromDevice) {
          throw new Exception("The " + "surveys" + ".sdf database is not present in the local import location: " + Environment.NewLine + Environment.NewLine + LocalPath);
        }
        else {
          MessageBox.Show("The " + "surveys" + ".sdf database must be present in the local import location before attempting to import:" + Environment.NewLine + Environment.NewLine + LocalPath, "Import Folder Location", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
          la();
          return;
        }
      }
      // Each check below stops the import when it fails. This happens before the transmission log
      // is cleared or any table is copied into SQL Server.
      if (!VerifyOriginAgainstImportDatabase()) {
        la();
        return;
      }

      if (!VerifyLifesurveyDatabaseVersion()) {
        la();
        return;
      }

      // Runs only after the origin and version checks have both passed.
      EnsureCompatibilityOfSdf();

      SQLServer sqlLifespan = Lifespan.Core.Utilities.CreateSqlServer();

      if (!CheckLookupsMatchLifespan(sqlLifespan)) {
        la();
        return;
      }

      PromptUserWithLockedItems(sqlLifespan);

      // The log is cleared only after the lookups have been checked against Lifespan.
      if (ClearLog) {
        ClearTransmissionLog(sqlLifespan);
      }

      // Data is loaded from the local databases before the tables are copied into SQL Server.
      LoadLifesurveyData();
      CopyTablesFromSDFToSQL(sqlLifespan);

      // lb is optional and is called only when set.
      if (lb != null) {
        lb();
      }
      kz(FinishSilently);
    }
    catch (Exception ex) {
      throw ex;
    }
  }

  /// <summary>
  /// Creates LocalPath when needed and copies surveys.sdf from the device; lsEPC.sdf is copied only
  /// when CopyRdSAP is set.
  /// </summary>
  public void CopySDFDatabasesFromDevice() {
    string DatabaseName = string.Empty;
    try {
      if (!Directory.Exists(LocalPath)) {
        Directory.CreateDirectory(LocalPath);
      }

      DatabaseName = "surveys";
      UpdateOverallProgress("Copying " + DatabaseName + ".sdf", true);
      ReadDatabaseFromDevice(DatabaseName);

      if (CopyRdSAP) {
        DatabaseName = "lsEPC";
        UpdateOverallProgress("Copying " + DatabaseName + ".sdf", true);
        ReadDatabaseFromDevice(DatabaseName);
      }
    }
    catch (Exception Ex) {
      // DatabaseName names the file that was being copied. It is still empty if creating the local
      // directory failed.
      throw new Exception("Failed whilst attempting to copy " + DatabaseName + ".sdf from device location \"" + this.DevicePath + "\" to local location \"" + this.LocalPath + "\"", Ex);
    }
  }
  #endregion


}
}
