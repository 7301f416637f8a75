/*
 * Reads, writes and deletes audit rows in the [History Data] table, each tied to a property by its
 * UPRN, through a SQLServer passed in by the caller. Queries are built as SQL text, with text
 * values passed through SqlHelpers.SafeSqlLiteral and numbers concatenated directly. Create and
 * update stamp the row with the current local time, the Lifespan SQL user name and the Windows
 * user and machine, ignoring those fields on the History passed in. HistoryFindAddress and
 * HistoryFindItemDescription fill in the address and description text for an entry before it is
 * written. The select lists leave out RecordsetName, so History objects read back carry no
 * recordset name.
 */
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    public class HistoryDao
    {
        #region Constructor
        public HistoryDao()
        {
        }

        #endregion


        #region Select Functions

        /// <summary>
        /// Returns every history row for the UPRN as History objects in an ArrayList, empty when
        /// none match; no ORDER BY is given, so row order is whatever the server returns, and
        /// errors go on to the caller.
        /// </summary>
        public System.Collections.ArrayList SelectMultipleHistory(string UPRN, SQLServer server)
        {
            System.Collections.ArrayList histories = new System.Collections.ArrayList();
            string sqlString =
                "select [TableOrder],[TableName],[UPRN],[Address],[RecordDescription],[Date],[LifespanUserName],[NetworkUserName]" +
                ",[NetworkComputerName],[Action],[ProcedureName],[DataBeforeChange],[DataAfterChange] from [History Data] where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(UPRN) + "';";
            try
            {
                System.Data.DataTable results = server.GetDataTable(sqlString);
                for (int i = 0; i < results.Rows.Count; i++)
                {
                    System.Data.DataRow dr = results.Rows[i];
                    History HistoryBo = new History();
                    HistoryBo.TableOrder = ConvertAdapter.ToInt32(dr["TableOrder"]);
                    HistoryBo.TableName = ConvertAdapter.ToString(dr["TableName"]);
                    HistoryBo.UPRN = ConvertAdapter.ToString(dr["UPRN"]);
                    HistoryBo.Address = ConvertAdapter.ToString(dr["Address"]);
                    HistoryBo.RecordDescription = ConvertAdapter.ToString(dr["RecordDescription"]);
                    HistoryBo.Date = ConvertAdapter.ToNullableDateTime(dr["Date"]);
                    HistoryBo.LifespanUserName = ConvertAdapter.ToString(dr["LifespanUserName"]);
                    HistoryBo.NetworkUserName = ConvertAdapter.ToString(dr["NetworkUserName"]);
                    HistoryBo.NetworkComputerName = ConvertAdapter.ToString(dr["NetworkComputerName"]);
                    HistoryBo.Action = ConvertAdapter.ToString(dr["Action"]);
                    HistoryBo.ProcedureName = ConvertAdapter.ToString(dr["ProcedureName"]);
                    HistoryBo.OldData = ConvertAdapter.ToString(dr["DataBeforeChange"]);
                    HistoryBo.NewData = ConvertAdapter.ToString(dr["DataAfterChange"]);
                    histories.Add(HistoryBo);
                }
                return histories;
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Same query as SelectMultipleHistory but reads a single row through GetDataRow, returning
        /// null when the UPRN has no history.
        /// </summary>
        public History SelectHistory(string UPRN, SQLServer server)
        {
            string sqlString =
                "select [TableOrder],[TableName],[UPRN],[Address],[RecordDescription],[Date],[LifespanUserName],[NetworkUserName]" +
                ",[NetworkComputerName],[Action],[ProcedureName],[DataBeforeChange],[DataAfterChange] from [History Data] where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(UPRN) + "';";
            try
            {
                System.Data.DataRow dr = server.GetDataRow(sqlString);
                if (dr == null) return null;

                History HistoryBo = new History();
                HistoryBo.TableOrder = ConvertAdapter.ToInt32(dr["TableOrder"]);
                HistoryBo.TableName = ConvertAdapter.ToString(dr["TableName"]);
                HistoryBo.UPRN = ConvertAdapter.ToString(dr["UPRN"]);
                HistoryBo.Address = ConvertAdapter.ToString(dr["Address"]);
                HistoryBo.RecordDescription = ConvertAdapter.ToString(dr["RecordDescription"]);
                HistoryBo.Date = ConvertAdapter.ToNullableDateTime(dr["Date"]);
                HistoryBo.LifespanUserName = ConvertAdapter.ToString(dr["LifespanUserName"]);
                HistoryBo.NetworkUserName = ConvertAdapter.ToString(dr["NetworkUserName"]);
                HistoryBo.NetworkComputerName = ConvertAdapter.ToString(dr["NetworkComputerName"]);
                HistoryBo.Action = ConvertAdapter.ToString(dr["Action"]);
                HistoryBo.ProcedureName = ConvertAdapter.ToString(dr["ProcedureName"]);
                HistoryBo.OldData = ConvertAdapter.ToString(dr["DataBeforeChange"]);
                HistoryBo.NewData = ConvertAdapter.ToString(dr["DataAfterChange"]);
                return HistoryBo;
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }


        #endregion


        #region Create Function

        /// <summary>
        /// Adds one history row: TableOrder goes into the SQL as a bare number, while Date,
        /// LifespanUserName, NetworkUserName and NetworkComputerName come from DateTime.Now,
        /// SystemSettings.SQLUsername and Environment rather than from historyIn, so values set on
        /// those properties are not stored.
        /// </summary>
        public void CreateHistory(History historyIn, SQLServer server)
        {
            string sqlString =
                "insert into [History Data] " +
                "([TableOrder],[TableName],[RecordsetName],[UPRN],[Address],[RecordDescription],[Date],[LifespanUserName],[NetworkUserName],[NetworkComputerName],[Action],[ProcedureName],[DataBeforeChange],[DataAfterChange] ) " +
                "values (" + historyIn.TableOrder + ", '" + SqlHelpers.SafeSqlLiteral(historyIn.TableName) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.RecordsetName) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.UPRN) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.Address) + "' , '" +
                SqlHelpers.SafeSqlLiteral(historyIn.RecordDescription) + "' , " + SqlHelpers.ConvertDateSqlString(System.DateTime.Now) + ", '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) +
                "' , '" + SqlHelpers.SafeSqlLiteral(System.Environment.UserName) + "' , '" + SqlHelpers.SafeSqlLiteral(System.Environment.MachineName) +
                "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.Action) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.ProcedureName) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.OldData) + "' , '" + SqlHelpers.SafeSqlLiteral(historyIn.NewData) + "' )";
            try
            {
                server.Execute(sqlString);
            }
            catch (System.Exception e)
            {
                throw e;
            }

        }

        #endregion

        #region Update Functions

        /// <summary>
        /// The table has no key: the entry is found by its UPRN and the Date it was logged with
        /// (historyIn.Date as read), so the property's other history rows are left as they are.
        /// </summary>
        public void UpdateHistory(History historyIn, SQLServer server)
        {
            // Every column is rewritten, including [Date] with the current time, and the WHERE
            // clause uses historyIn.UPRN, the same value written to [UPRN], so an entry cannot be
            // moved to another UPRN here. After the update the row's Date no longer equals
            // historyIn.Date, so a second update with the same object finds no row until the entry
            // is read again.
            string sqlString =
            "update [History Data] set [TableOrder] = " + historyIn.TableOrder + ", [TableName] = '" + SqlHelpers.SafeSqlLiteral(historyIn.TableName) + "' , [RecordsetName] = '" + SqlHelpers.SafeSqlLiteral(historyIn.RecordsetName) +
            "' , [UPRN] = '" + SqlHelpers.SafeSqlLiteral(historyIn.UPRN) +
            "' , [Address] = '" + SqlHelpers.SafeSqlLiteral(historyIn.Address) + "' , [RecordDescription] = '" + SqlHelpers.SafeSqlLiteral(historyIn.RecordDescription) +
            "' , [Date] = " + SqlHelpers.ConvertDateSqlString(System.DateTime.Now) + ", [LifespanUserName] = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) +
            "' , [NetworkUserName] = '" + SqlHelpers.SafeSqlLiteral(System.Environment.UserName) + "' , [NetworkComputerName] = '" + SqlHelpers.SafeSqlLiteral(System.Environment.MachineName) +
            "' , [Action] = '" + SqlHelpers.SafeSqlLiteral(historyIn.Action) + "' , [ProcedureName] = '" + SqlHelpers.SafeSqlLiteral(historyIn.ProcedureName) +
            "' , [DataBeforeChange] = '" + SqlHelpers.SafeSqlLiteral(historyIn.OldData) + "' , [DataAfterChange] = '" + SqlHelpers.SafeSqlLiteral(historyIn.NewData) + "'  where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(historyIn.UPRN) + "' and [Date] = @Date;";
            // Try to update History data
            try
            {
                // The old Date goes as a parameter so it is compared as a date value rather than
                // through text; a null Date is sent as DBNull, and [Date] = NULL matches no row
                // under standard SQL comparison, leaving the table unchanged.
                server.Execute(sqlString, new System.Data.SqlClient.SqlParameter("@Date", (object)historyIn.Date ?? System.DBNull.Value));
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }
        #endregion

        #region Delete Functions
        /// <summary>
        /// Removes every history row for the UPRN, not a single entry; errors go on to the caller.
        /// </summary>
        public void DeleteHistory(string UPRN, SQLServer server)
        {
            string sqlString = "delete from [History Data] where [UPRN] = '" + SqlHelpers.SafeSqlLiteral(UPRN) + "';";
            try
            {
                server.Execute(sqlString);
            }
            catch (System.Exception e)
            {
                throw e;
            }
        }
        #endregion

        #region History Related Functions

        /// <summary>
        /// Looks up the property's address by code and copies its UPRN and formatted address onto
        /// MyHistory, changing the object passed in and returning that same object.
        /// </summary>
        public History HistoryFindAddress(History MyHistory, int PropertyCode, SQLServer server)
        {
            AddressDao addressDao = new AddressDao();
            Address myAddress = addressDao.SelectAddress(PropertyCode, server);
            MyHistory.UPRN = myAddress.UPRN;
            MyHistory.Address = myAddress.FormattedAddress;
            return MyHistory;
        }

        /// <summary>
        /// Builds a readable description of a rates item from the first row the lookup join returns
        /// for strCriteria, worded according to intAffected, with strActionType appended;
        /// strCriteria is placed into the WHERE clause as written once its column names are
        /// qualified.
        /// </summary>
        public string HistoryFindItemDescription(SQLServer server, string strCriteria, int intAffected, string strActionType)
        {
            // Bare column names in the criteria are prefixed with their table because the join
            // brings in several tables and RatesItemCode appears in both Rates Items and Rates
            // Header; "RatesItemCode = 12" becomes "[Lookup - Rates Items].RatesItemCode = 12".
            strCriteria = strCriteria.Replace("MaintenanceGroupCode", "[Lookup - Maintenance Groups].MaintenanceGroupCode");
            strCriteria = strCriteria.Replace("RatesItemCode", "[Lookup - Rates Items].RatesItemCode");
            strCriteria = strCriteria.Replace("RatesHeaderCode", "[Lookup - Rates Header].RatesHeaderCode");

            string sqlString = "SELECT TOP 1 [Lookup - Rates Types].Type, [Lookup - Rates Groups].[Group], [Lookup - Maintenance Groups].MaintenanceGroup,[Lookup - Rates Items].Item, [Lookup - Rates Header].Material FROM " +
                               "[Lookup - Rates Items] INNER JOIN [Lookup - Rates Groups] ON [Lookup - Rates Items].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode " +
                               "INNER JOIN [Lookup - Rates Types] ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode " +
                               "INNER JOIN [Lookup - Maintenance Groups] ON [Lookup - Rates Groups].RatesGroupCode = [Lookup - Maintenance Groups].RatesGroupCode " +
                               "INNER JOIN [Lookup - Rates Header] ON [Lookup - Rates Items].RatesItemCode = [Lookup - Rates Header].RatesItemCode WHERE (" + strCriteria + ")";
            string HistoryString = "";
            try
            {
                System.Data.DataTable results = server.GetDataTable(sqlString);
                // No matching item gives an empty string, without the action type.
                if (results.Rows.Count == 0) return "";
                System.Data.DataRow dr = results.Rows[0];

                // intAffected picks the wording: 1 names type, maintenance group, item and
                // material; 2 replaces the material with ALL Materials; 3 replaces the group with
                // ALL Locations; 4 does both; any other value leaves the text empty before the
                // action is added.
                if (intAffected == 1)
                {
                    // With Type Kitchen, MaintenanceGroup Ground, Item Units and Material Oak this
                    // gives "Kitchen, Ground, Units, Oak".
                    HistoryString = ConvertAdapter.ToString(dr["Type"]) + ", " + ConvertAdapter.ToString(dr["MaintenanceGroup"]) + ", " + ConvertAdapter.ToString(dr["Item"]) + ", " + ConvertAdapter.ToString(dr["Material"]);

                }
                else if (intAffected == 2)
                {
                    HistoryString = ConvertAdapter.ToString(dr["Type"]) + ", " + ConvertAdapter.ToString(dr["MaintenanceGroup"]) + ", " + ConvertAdapter.ToString(dr["Item"]) + ", ALL Materials";
                }
                else if (intAffected == 3)
                {
                    HistoryString = ConvertAdapter.ToString(dr["Type"]) + ", ALL Locations, " + ConvertAdapter.ToString(dr["Item"]) + ", " + ConvertAdapter.ToString(dr["Material"]);
                }
                else if (intAffected == 4)
                {
                    HistoryString = ConvertAdapter.ToString(dr["Type"]) + ", ALL Locations, " + ConvertAdapter.ToString(dr["Item"]) + ", ALL Materials";
                }
                // With action Added, the case-2 text becomes "Kitchen, Ground, Units, ALL
                // Materials, Added", while for an unlisted intAffected the result is just ",
                // Added".
                if (!string.IsNullOrEmpty(strActionType)) HistoryString += ", " + strActionType;
            }
            catch (System.Exception e)
            {
                // Unlike the other methods here, failures are handed to HandleException with the
                // SQL and not thrown, and whatever text was built is returned, empty if the query
                // failed.
                Utilities.HandleException("HistoryFindItemDescription " + sqlString, e);
            }
            return HistoryString;
        }
        #endregion
    }
}
