using System;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Business_Objects;
namespace Lifespan.Data_Access_Objects
{
    public class MaintenanceDao
    {
        #region "CRUD : MaintenanceHeader"

        public void CreateMaintenanceHeader(MaintenanceHeader maintenanceHeader, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("INSERT INTO [Surveys - Maintenance - Header] (");
            query.Append("PropertyCode,");
            query.Append("ActionType,");
            query.Append("MaintenanceGroupCode,");
            query.Append("RatesHeaderCode,");
            query.Append("RatesItemCode,");
            query.Append("SurveyorName,");
            query.Append("SurveyDate,");
            query.Append("Updated,");
            query.Append("InstallationDate,");
            query.Append("[Status],");
            query.Append("[StatusComments]");
            query.Append(") VALUEs (");
            query.Append(maintenanceHeader.PropertyCode).Append(",");
            query.Append(maintenanceHeader.ActionType.SafeSqlLiteral()).Append(",");
            query.Append(maintenanceHeader.MaintenanceGroupCode).Append(",");
            query.Append(maintenanceHeader.RatesHeaderCode).Append(",");
            query.Append(maintenanceHeader.RatesItemCode).Append(",");
            query.Append(maintenanceHeader.SurveyorName.SafeSqlLiteral()).Append(",");
            query.Append(maintenanceHeader.SurveyDate).Append(",");
            query.Append(maintenanceHeader.Updated).Append(",");
            query.Append(maintenanceHeader.InstallationDate).Append(",");
            query.Append(maintenanceHeader.Status.SafeSqlLiteral()).Append(",");
            query.Append(maintenanceHeader.StatusComments.SafeSqlLiteral());
            query.Append(")");
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public void DeleteFutureWorks(int maintenanceHeaderCode, SQLServer server)
        {
            string query = string.Empty;
            query = "DELETE FROM [Surveys - Maintenance - Data] WHERE MaintenanceHeaderCode = " + maintenanceHeaderCode + " AND ActionYear > " + DateTime.Today.Year;
            server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public void DeleteNotRepairedWorks(int maintenanceHeaderCode, SQLServer server)
        {
            string query = string.Empty;
            query = "DELETE FROM [Surveys - Maintenance - Data] WHERE MaintenanceHeaderCode = " + maintenanceHeaderCode + " AND [Completed] = 0";
            server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public System.Data.DataTable SelectMaintenanceDDP(short financialYearStart, int propertyCode, SQLServer server)
        {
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
            string query = @"EXEC p_create_surveys_maintenance_data
@maintenanceHeaderCode = " + values["MaintenanceHeaderCode"] + @",
@ratesDataCode = " + values["RatesDataCode"] + @",
@conditionCode = " + values["ConditionCode"] + @",
@priorityCode = " + values["PriorityCode"] + @",
@remainingLife = " + values["RemainingLife"] + @",
@quantity = " + values["Quantity"] + @",
@completed = " + values["Completed"] + @",
@cost = " + values["Cost"] + @" / " + values["Quantity"] + @",
@costOverride = " + values["CostOverride"] + @",
@scaffoldCost = " + values["ScaffoldCost"] + @" / " + values["Quantity"] + @",
@scaffoldCode = N'" + values["ScaffoldCode"].ToString().SafeSqlLiteral() + @"',
@scaffoldQuantity = " + values["ScaffoldQuantity"] + @",
@financialYear = " + SurveyBusObj.FinancialYearStart();

            return Convert.ToInt32(server.ExecuteAndLogError(query, SQLServer.ErrorHandlerType.RethrowWithSql));
        }

        public void UpdateMaintenanceHeader(MaintenanceHeader maintenanceHeader, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("UPDATE MH SET");
            query.Append(" ActionType = '" + maintenanceHeader.ActionType.SafeSqlLiteral() + "'");
            query.Append(",MaintenanceGroupCode = '" + maintenanceHeader.MaintenanceGroupCode + "'");
            query.Append(",RatesHeaderCode = '" + maintenanceHeader.RatesHeaderCode + "'");
            query.Append(",RatesItemCode = '" + maintenanceHeader.RatesItemCode + "'");
            query.Append(",SurveyorName = '" + maintenanceHeader.SurveyorName.SafeSqlLiteral() + "'");
            query.Append(",SurveyDate = '" + maintenanceHeader.SurveyDate + "'");

            if (maintenanceHeader.Updated == true) {
                query.Append(",Updated = 1");
            } else {
                query.Append(",Updated = 0");
            }

            query.Append(",InstallationDate = '" + maintenanceHeader.InstallationDate + "'");
            query.Append(",[Status] = '" + maintenanceHeader.Status.SafeSqlLiteral() + "'");

            query.Append(" FROM [Surveys - Maintenance - Header] AS MH");

            query.Append(" WHERE 1 = 1");
            query.Append(" AND MH.MaintenanceHeaderCode = " + maintenanceHeader.MaintenanceHeaderCode);

            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public MaintenanceHeader SelectMaintenanceHeader(int propertyCode, int maintenanceGroupCode, int ratesItemCode, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("SELECT");
            query.Append(" MH.MaintenanceHeaderCode,");
            query.Append(" MH.PropertyCode,");
            query.Append(" MH.ActionType,");
            query.Append(" MH.MaintenanceGroupCode,");
            query.Append(" MH.RatesHeaderCode,");
            query.Append(" MH.RatesItemCode,");
            query.Append(" MH.SurveyorName,");
            query.Append(" MH.SurveyDate,");
            query.Append(" MH.Updated,");
            query.Append(" MH.InstallationDate,");
            query.Append(" MH.[Status],");
            query.Append(" MH.[StatusComments]");
            query.Append(" FROM [Surveys - Maintenance - Header] AS MH");
            query.Append(" WHERE PropertyCode = " + propertyCode);
            query.Append(" AND MaintenanceGroupCode = " + maintenanceGroupCode);
            query.Append(" AND RatesItemCode = " + ratesItemCode);
            System.Data.DataRow row = server.GetDataRow(query.ToString());

            if (row == null) {
                return null;
            } else {
                return (MaintenanceHeader)SqlHelpers.CreateItemFromRow<MaintenanceHeader>(row);
            }
        }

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

        public int GetMaintenanceHeaderCode(int propertyCode, int maintenanceGroupCode, int ratesItemCode, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("SELECT");
            query.Append(" MH.MaintenanceHeaderCode");
            query.Append(" FROM [Surveys - Maintenance - Header] AS MH");
            query.Append(" WHERE PropertyCode = " + propertyCode);
            query.Append(" AND MaintenanceGroupCode = " + maintenanceGroupCode);
            query.Append(" AND RatesItemCode = " + ratesItemCode);
            System.Data.DataRow row = server.GetDataRow(query.ToString());

            if (row == null) {
                return Convert.ToInt32(null);
            } else {
                return (int)SqlHelpers.CreateItemFromRow<MaintenanceHeader>(row).MaintenanceHeaderCode;
            }
        }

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

        public void UpdateMaintenanceData(MaintenanceData maintenanceData, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("UPDATE SMD SET");
            query.Append(" [Category1Code] = " + maintenanceData.Category1Code);
            query.Append(",[Category2Code] = " + maintenanceData.Category2Code);
            query.Append(",[Category3Code] = " + maintenanceData.Category3Code);
            query.Append(",[Category4Code] = " + maintenanceData.Category4Code);
            query.Append(",[MaintenanceGroupCode] = " + maintenanceData.MaintenanceGroupCode);
            query.Append(",[RatesHeaderCode] = " + maintenanceData.RatesHeaderCode);
            query.Append(",[RatesItemCode] = " + maintenanceData.RatesItemCode);
            query.Append(",[RatesDataCode] = " + maintenanceData.RatesDataCode);
            query.Append(",[ElementCode] = " + maintenanceData.ElementCode);
            query.Append(",[SubelementCode] = " + maintenanceData.SubelementCode);
            query.Append(",[ActionType] = '" + maintenanceData.ActionType.SafeSqlLiteral() + "'");
            query.Append(",[ActionYear] = " + maintenanceData.ActionYear);
            query.Append(",[RemainingLife] = " + maintenanceData.RemainingLife);
            query.Append(",[ConditionCode] = " + maintenanceData.ConditionCode);
            query.Append(",[PriorityCode] = " + maintenanceData.PriorityCode);
            query.Append(",[Quantity] = " + maintenanceData.Quantity);
            query.Append(",[Cost] = " + maintenanceData.Cost);
            query.Append(",[CostOverride] = '" + maintenanceData.CostOverride + "'");
            query.Append(",[ScaffoldCode] = '" + maintenanceData.ScaffoldCode.SafeSqlLiteral() + "'");
            query.Append(",[ScaffoldCost] = " + maintenanceData.ScaffoldCost);
            query.Append(",[ScaffoldQuantity] = " + maintenanceData.ScaffoldQuantity);
            query.Append(",[Completed] = '" + maintenanceData.Completed + "'");
            query.Append(",[OriginalActionYear] = " + maintenanceData.OriginalActionYear);
            query.Append(",[OriginalCompleted] = '" + maintenanceData.OriginalCompleted + "'");
            query.Append(",[OriginalCost] = " + maintenanceData.OriginalCost);
            query.Append(",[OriginalScaffoldCost] = " + maintenanceData.OriginalScaffoldCost);

            query.Append(" FROM [Surveys - Maintenance - Data] AS SMD");

            query.Append(" WHERE 1 = 1");
            query.Append(" AND SMD.MaintenanceHeaderCode = " + maintenanceData.MaintenanceHeaderCode);

            server.Execute(query.ToString());
        }

        public int CreateMaintenanceData(MaintenanceData maintenanceData, SQLServer server)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder();
            query.Append("INSERT INTO [Surveys - Maintenance - Data] (");
            query.Append("PropertyCode");
            query.Append(",MaintenanceHeaderCode");
            query.Append(",Category1Code");
            query.Append(",Category2Code");
            query.Append(",Category3Code");
            query.Append(",Category4Code");
            query.Append(",MaintenanceGroupCode");
            query.Append(",RatesHeaderCode");
            query.Append(",RatesItemCode");
            query.Append(",RatesDataCode");
            query.Append(",ElementCode");
            query.Append(",SubelementCode");
            query.Append(",ActionType");
            query.Append(",ActionYear");
            query.Append(",RemainingLife");
            query.Append(",ConditionCode");
            query.Append(",PriorityCode");
            query.Append(",Quantity");
            query.Append(",Cost");
            query.Append(",CostOverride");
            query.Append(",ScaffoldCode");
            query.Append(",ScaffoldCost");
            query.Append(",ScaffoldQuantity");
            query.Append(",Completed");
            query.Append(",OriginalActionYear");
            query.Append(",OriginalCompleted");
            query.Append(",OriginalCost");
            query.Append(",OriginalScaffoldCost");
            query.Append(") VALUES(");
            query.Append(maintenanceData.PropertyCode).Append(",");
            query.Append(maintenanceData.MaintenanceHeaderCode).Append(",");
            query.Append(maintenanceData.Category1Code).Append(",");
            query.Append(maintenanceData.Category2Code).Append(",");
            query.Append(maintenanceData.Category3Code).Append(",");
            query.Append(maintenanceData.Category4Code).Append(",");
            query.Append(maintenanceData.MaintenanceGroupCode).Append(",");
            query.Append(maintenanceData.RatesHeaderCode).Append(",");
            query.Append(maintenanceData.RatesItemCode).Append(",");
            query.Append(maintenanceData.RatesDataCode).Append(",");
            query.Append(maintenanceData.ElementCode).Append(",");
            query.Append(maintenanceData.SubelementCode).Append(",");
            query.Append(maintenanceData.ActionType.SafeSqlLiteral()).Append(",");
            query.Append(maintenanceData.ActionYear).Append(",");
            query.Append(maintenanceData.RemainingLife).Append(",");
            query.Append(maintenanceData.ConditionCode).Append(",");
            query.Append(maintenanceData.PriorityCode).Append(",");
            query.Append(maintenanceData.Quantity).Append(",");
            query.Append(maintenanceData.Cost).Append(",");
            query.Append(maintenanceData.CostOverride).Append(",");
            query.Append(maintenanceData.ScaffoldCode.SafeSqlLiteral()).Append(",");
            query.Append(maintenanceData.ScaffoldCost).Append(",");
            query.Append(maintenanceData.ScaffoldQuantity).Append(",");
            query.Append(maintenanceData.Completed).Append(",");
            query.Append(maintenanceData.OriginalActionYear).Append(",");
            query.Append(maintenanceData.OriginalCompleted).Append(",");
            query.Append(maintenanceData.OriginalCost).Append(",");
            query.Append(maintenanceData.OriginalScaffoldCost);
            query.Append(")");

            return Convert.ToInt32(server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql));
        }
        #endregion
        #region "CRUD : Transmission Log"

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

        public System.Data.DataTable SelectMaintenanceHeaderTransmissionLog(SQLServer server)
        {
            string query = "SELECT  MaintenanceHeaderCode, Transmitted FROM [Surveys - Maintenance - Header - Transmission Log]";
            return server.GetDataTable(query);
        }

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

        public System.Data.DataTable SelectMaintenanceDataTransmissionLog(SQLServer server)
        {
            string query = "SELECT MaintenanceDataCode, Transmitted FROM [Surveys - Maintenance - Data - Transmission Log]";
            return server.GetDataTable(query);
        }
        #endregion
    }
}
