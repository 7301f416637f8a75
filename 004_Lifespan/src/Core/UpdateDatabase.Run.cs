/*
 * Part of UpdateDatabase. Run applies this version's schema steps one after another on the single
 * SQLServer it is given. Two helpers report whether a named table, or a named column of a table,
 * already exists by counting matching rows in SQL Server's INFORMATION_SCHEMA views, with the
 * names passed as parameters.
 */
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Core
{
    partial class UpdateDatabase
    {
        /// <summary>
        /// Brings the database up to this version: each step checks first, so a database that is
        /// already up to date is left as it is.
        /// </summary>
        public void Run(SQLServer server)
        {
            // Steps run strictly in this order and nothing here catches errors, so an exception in
            // one step stops every step after it. A step that needs a table or field made by an
            // earlier step must stay below that step.
            CreateWaterRiskTables(server);
            CreateEcohomesTable(server);
            CreatePartialSurveyFields(server);
            CreateAdditionalApplianceFields(server);
            CreateHhsrsCostFields(server);
            CreateWhqsClassificationFields(server);
            CreateCustomReportsTable(server);
            CreateApplianceCostFields(server);
            CreateSpecialistCostField(server);
            CreateFireConsultantField(server);
            CreateNewAsbestosType(server);
            CreateNewAsbestosAction(server);
            UpdateAsbestosOptions(server);
            AlterAddressFieldLengths(server);
            CreatePropertyNotesField(server);
            CreateUserSettingsTable(server);
            AddNewDataTrackerFields(server);
            AlterDataTrackerTextFields(server);
            CreateCostModelsTable(server);
            CreateCustomFiltersTable(server);
            AddPlannedMaintenanceCyclicalAssetFields(server);
            AddCyclicalRateFields(server);
            CreateLookupContractorsTable(server);
            CreateCyclicalDataTable(server);
            AddNewUserNameFieldToCustomFilters(server);
            CreateFireSummaryEventsTable(server);
            AddFireRiskCompletionFields(server);
            UpdateWaterRiskFields(server);
            AddPlannedMaintenanceActionYearAuditField(server);
            AddPlannedMaintenanceStatusFields(server);
        }

        private bool DoesTableExist(string tableName, SQLServer server)
        {
            // Only TABLE_NAME is matched, so a table of that name in any schema counts.
            return ConvertAdapter.ToInt32(server.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @table",
                new SqlParameter("@table", tableName))) > 0;
        }

        private bool IsValidFieldName(string fieldName, string tableName, SQLServer server)
        {
            // Table and column must match in the same row, so a column of that name on a different
            // table gives false.
            return ConvertAdapter.ToInt32(server.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @table AND COLUMN_NAME = @field",
                new SqlParameter("@table", tableName), new SqlParameter("@field", fieldName))) > 0;
        }
    }
}
