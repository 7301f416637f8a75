/*
 * Reads and writes maintenance survey rows, their headers and the two maintenance transmission
 * logs, all held in SQL Server tables. Each method builds one SQL statement as text and runs it on
 * the SQLServer passed in by the caller. Reads use GetDataTable or GetDataRow. Writes use
 * ExecuteAndLogError with RethrowWithSql. The instance keeps no state between calls, so the
 * methods can be called in any order. New data rows are created through the
 * p_create_surveys_maintenance_data procedure, while log rows are inserted directly.
 */
using System;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Business_Objects;
namespace Lifespan.Data_Access_Objects
{
    public partial class MaintenanceDao
    {
        #region "CRUD : MaintenanceHeader"



        public void DeleteNotRepairedWorks(int maintenanceHeaderCode, SQLServer server)
        {
            string query = string.Empty;
            // Only rows of this header with Completed equal to 0 are removed, so completed works
            // stay; a row whose Completed is NULL fails the comparison and is also kept.
            query = "DELETE FROM [Surveys - Maintenance - Data] WHERE MaintenanceHeaderCode = " + maintenanceHeaderCode + " AND [Completed] = 0";
            server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        /// <summary>
        /// Returns the property's maintenance rows whose ActionYear is at or after
        /// financialYearStart, with the lookup names joined in and ordered for display.
        /// </summary>
        public System.Data.DataTable SelectMaintenanceDDP(short financialYearStart, int propertyCode, SQLServer server)
        {
            // The LEFT JOINs keep a row whose rate, condition, priority or scaffold code has no
            // lookup match, and IsNull shows the missing name as ''. The INNER JOINs drop any row
            // whose header or maintenance group is missing. Quantity and Cost are rounded to whole
            // numbers, e.g. a Cost of 149.6 comes back as 150. A NULL ActionYear fails the >=
            // filter, so the IsNull to 0 in the select list never shows for such rows.
            string query = @"
SELECT
	SMD.[MaintenanceDataCode],
	CAST(IsNull(SMD.[ActionYear], 0) AS INT) AS [ActionYear],
	CAST(IsNull(SMD.[MaintenanceYear], 0) AS INT) AS [MaintenanceYear],
	CAST(ROUND(IsNull(SMD.[Quantity], 0), 0) AS Float) AS [Quantity],
	IsNull(RG.[RatesGroup], '') AS RatesGroup,
	IsNull(RI.[Item], '') AS Item,
	CAST(ROUND(IsNull(SMD.[Cost], 0), 0) AS INT) AS Cost,
	IsNull(LC.[Condition], '') AS [Condition],
	IsNull(LP.[Priority], '') AS [Priority],
	IsNull(LSC.[ScaffoldCode], '') AS [ScaffoldCode],
	SMD.[CostOverride],
	MG.[MaintenanceGroup],
	SMD.[OriginalActionYear],
	SMD.[Completed]
FROM
	[Surveys - Maintenance - Data] AS SMD
	LEFT JOIN [Lookup - Rates Data] AS RD ON SMD.[RatesDataCode] = RD.[RatesDataCode]
	LEFT JOIN [Lookup - Rates Groups] AS RG ON SMD.[RatesGroupCode] = RG.[RatesGroupCode]
	LEFT JOIN [Lookup - Rates Items] AS RI ON SMD.[RatesItemCode] = RI.[RatesItemCode]
	LEFT JOIN [Lookup - Condition Codes] AS LC ON SMD.[ConditionCode] = LC.[ConditionCode]
	LEFT JOIN [Lookup - Priority Codes] AS LP ON SMD.[PriorityCode] = LP.[PriorityCode]
	LEFT JOIN [Lookup - Scaffold Codes] AS LSC ON SMD.[ScaffoldCode] = LSC.[ScaffoldCode]
	INNER JOIN [Surveys - Maintenance - Header] AS SMH ON SMD.[MaintenanceHeaderCode] = SMH.[MaintenanceHeaderCode]
	INNER JOIN [Lookup - Maintenance Groups] AS MG ON SMH.[MaintenanceGroupCode] = MG.[MaintenanceGroupCode]
WHERE
    SMD.PropertyCode = " + propertyCode + @" 
    AND SMD.ActionYear >= " + financialYearStart + @" 
ORDER BY
	SMD.[OriginalActionYear],
	MG.[MaintenanceGroup],
	RI.[Item]";
            return server.GetDataTable(query);
        }

        public void DeleteSurveyMaintenanceData(int maintenanceDataCode, SQLServer server)
        {
            string query = "DELETE FROM [Surveys - Maintenance - Data] WHERE MaintenanceDataCode = " + maintenanceDataCode;
            server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public int CreateSurveyMaintenanceData(System.Data.DataRow values, SQLServer server)
        {
            // The procedure multiplies the unit costs by the quantity again; a row of no quantity has no unit cost.
            double quantity = Convert.ToDouble(values["Quantity"]);
            // Cost and ScaffoldCost arrive as totals and are divided by Quantity, e.g. Cost 300 at
            // Quantity 4 passes @cost = 75. The "R" format with the invariant culture writes
            // round-trip digits with a '.' separator, so the literal parses the same on any
            // machine culture.
            string query = @"EXEC p_create_surveys_maintenance_data
@maintenanceHeaderCode = " + values["MaintenanceHeaderCode"] + @",
@ratesDataCode = " + values["RatesDataCode"] + @",
@conditionCode = " + values["ConditionCode"] + @",
@priorityCode = " + values["PriorityCode"] + @",
@remainingLife = " + values["RemainingLife"] + @",
@quantity = " + values["Quantity"] + @",
@completed = " + values["Completed"] + @",
@cost = " + (quantity == 0 ? 0 : Convert.ToDouble(values["Cost"]) / quantity).ToString("R", System.Globalization.CultureInfo.InvariantCulture) + @",
@costOverride = " + values["CostOverride"] + @",
@scaffoldCost = " + (quantity == 0 ? 0 : Convert.ToDouble(values["ScaffoldCost"]) / quantity).ToString("R", System.Globalization.CultureInfo.InvariantCulture) + @",
@scaffoldCode = N'" + values["ScaffoldCode"].ToString().SafeSqlLiteral() + @"',
@scaffoldQuantity = " + values["ScaffoldQuantity"] + @",
@financialYear = " + SurveyBusObj.FinancialYearStart();

            return Convert.ToInt32(server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql));
        }



        /// <summary>
        /// Returns the property's data row for one rate, or null when none matches, mapped to
        /// MaintenanceData by SqlHelpers.CreateItemFromRow.
        /// </summary>
        public MaintenanceData SelectMaintenanceData(int ratesDataCode, int propertyCode, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("SELECT");
            query.Append(" SMD.MaintenanceDataCode,");
            query.Append(" SMD.PropertyCode,");
            query.Append(" SMD.MaintenanceHeaderCode,");
            query.Append(" SMD.Category1Code,");
            query.Append(" SMD.Category2Code,");
            query.Append(" SMD.Category3Code,");
            query.Append(" SMD.Category4Code,");
            query.Append(" SMD.MaintenanceGroupCode,");
            query.Append(" SMD.RatesHeaderCode,");
            query.Append(" SMD.RatesItemCode,");
            query.Append(" SMD.RatesDataCode,");
            query.Append(" SMD.ElementCode,");
            query.Append(" SMD.SubElementCode,");
            query.Append(" SMD.ActionType,");
            query.Append(" SMD.ActionYear,");
            query.Append(" SMD.RemainingLife,");
            query.Append(" SMD.ConditionCode,");
            query.Append(" SMD.PriorityCode,");
            query.Append(" SMD.Quantity,");
            query.Append(" SMD.Cost,");
            query.Append(" SMD.CostOverride,");
            query.Append(" SMD.ScaffoldCode,");
            query.Append(" SMD.ScaffoldCost,");
            query.Append(" SMD.ScaffoldQuantity,");
            query.Append(" SMD.Completed");
            query.Append(" FROM [Surveys - Maintenance - Data] AS SMD");
            // The always-true start lets each filter be appended with a leading AND.
            query.Append(" WHERE 1 = 1");
            query.Append(" AND SMD.RatesDataCode = " + ratesDataCode);
            query.Append(" AND SMD.PropertyCode = " + propertyCode);
            System.Data.DataRow row = server.GetDataRow(query.ToString());

            if (row == null) {
                return null;
            } else {
                return (MaintenanceData)SqlHelpers.CreateItemFromRow<MaintenanceData>(row);
            }
        }


        /// <summary>
        /// Lists the property's maintenance headers with their group and item names; a header whose
        /// item or group has no lookup row is dropped by the INNER JOINs.
        /// </summary>
        public System.Data.DataTable SelectMaintenanceHeaders(int propertyCode, SQLServer server)
        {
            string query = @"SELECT 
MaintenanceHeaderCode, 
SMH.MaintenanceGroupCode, 
MaintenanceGroup, 
SMH.RatesItemCode, 
Item, 
Updated, 
SurveyorName, 
SurveyDate, 
InstallationDate, 
[Status], 
StatusComments 
FROM [Surveys - Maintenance - Header] AS SMH 
INNER JOIN [Lookup - Rates Items] AS I ON SMH.RatesItemCode = I.RatesItemCode 
INNER JOIN [Lookup - Maintenance Groups] AS MG ON SMH.MaintenanceGroupCode = MG.MaintenanceGroupCode 
WHERE SMH.PropertyCode = " + propertyCode;
            return server.GetDataTable(query);
        }


        #endregion
        #region "CRUD : Transmission Log"

        /// <summary>
        /// Adds one header log row. Transmitted is written as the literal 1 only when it equals
        /// true; any other value writes 0.
        /// </summary>
        public void CreateMaintenanceHeaderTransmissionLog(TransmissionLog transmissionLog, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("INSERT INTO [Surveys - Maintenance - Header - Transmission Log] (MaintenanceHeaderCode, Transmitted) VALUES (");
            query.Append(transmissionLog.MaintenanceHeaderCode).Append(", ");
            if (transmissionLog.Transmitted == true) {
                query.Append("1");
            } else {
                query.Append("0");
            }
            query.Append(")");
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        /// <summary>
        /// Returns every header log row, with no filter by header or by sent state.
        /// </summary>
        public System.Data.DataTable SelectMaintenanceHeaderTransmissionLog(SQLServer server)
        {
            string query = "SELECT  MaintenanceHeaderCode, Transmitted FROM [Surveys - Maintenance - Header - Transmission Log]";
            return server.GetDataTable(query);
        }

        /// <summary>
        /// Same pattern as the header log, keyed by MaintenanceDataCode instead.
        /// </summary>
        public void CreateMaintenanceDataTransmissionLog(TransmissionLog transmissionLog, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("INSERT INTO [Surveys - Maintenance - Data - Transmission Log] (MaintenanceDataCode, Transmitted) VALUES (");
            query.Append(transmissionLog.MaintenanceDataCode).Append(", ");
            if (transmissionLog.Transmitted == true) {
                query.Append("1");
            } else {
                query.Append("0");
            }
            query.Append(")");
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        /// <summary>
        /// Returns every data log row unfiltered.
        /// </summary>
        public System.Data.DataTable SelectMaintenanceDataTransmissionLog(SQLServer server)
        {
            string query = "SELECT MaintenanceDataCode, Transmitted FROM [Surveys - Maintenance - Data - Transmission Log]";
            return server.GetDataTable(query);
        }
        #endregion
    }
}
