/*
 * Reads and writes rows of the appliance lookup tables that hold a Default flag alongside Code and
 * Description. It uses the same ApplianceLookUpTable to table-name scheme as the plain lookup
 * access class. The methods without a server argument each get a new SQLServer from
 * Utilities.CreateSqlServer() and delegate to the server level overloads. Those overloads build
 * the SQL text, run it, and turn rows into ApplianceLookUpDetail objects through
 * DataRowToApplianceLookUpDetail, wrapping any failure in a DataAccessException. The chosen table
 * must have a Default column, because every select, insert and update here names it.
 */
using System;
using System.Collections;
using System.Data;

using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Core;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Appliances Lookup Tables Class
    /// </summary>
    public class ApplianceLookUpDetailDao
    {
        /// <summary>
        /// Primary Constructor
        /// </summary>
        public ApplianceLookUpDetailDao() { ; }

        /// <summary>
        /// Converts a data row into a transfer class and returns it.
        /// </summary>
        /// <param name="myRow"></param>
        /// <returns></returns>
        ApplianceLookUpDetail DataRowToApplianceLookUpDetail(DataRow myRow)
        {
            // Reads Code, Description and Default by column name through ConvertAdapter. Default
            // becomes a bool via ConvertAdapter.ToBoolean, so the row must include all three
            // columns, as both select methods here provide.
            ApplianceLookUpDetail myApplianceLookUpDetail = new ApplianceLookUpDetail();
            myApplianceLookUpDetail.Code = ConvertAdapter.ToInt32(myRow["Code"]);
            myApplianceLookUpDetail.Description = ConvertAdapter.ToString(myRow["Description"]);
            myApplianceLookUpDetail.Default = ConvertAdapter.ToBoolean(myRow["Default"]);
            return myApplianceLookUpDetail;
        }

        /// <summary>
        /// Select all of the Appliances Lookup
        /// </summary>
        /// <returns></returns>
        public ArrayList SelectMultipleApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable)
        {
            // Each public method opens its own server. Use the server level overloads with a
            // shared SQLServer when several statements must run against the same instance.
            return SelectMultipleApplianceLookUpDetail(ApplianceLookUpTable, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Select the selected Appliances Lookup
        /// </summary>
        /// <returns></returns>
        public ApplianceLookUpDetail SelectApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, int code)
        {
            return SelectApplianceLookUpDetail(ApplianceLookUpTable, code, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Return wherther the description exists
        /// </summary>
        public bool ApplianceLookUpDetail_Descriptuon_Exits_Check(ApplianceLookUpTable ApplianceLookUpTable, string descriptionIn)
        {
            // True when one or more rows carry exactly this description. Duplicates already in the
            // table still give true.
            return ApplianceLookUpDetail_Descriptuon_Exits_Check(ApplianceLookUpTable, descriptionIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Create the item
        /// </summary>
        /// <returns></returns>
        public void CreateApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUpDetail ApplianceLookUpDetailIn)
        {
            CreateApplianceLookUpDetail(ApplianceLookUpTable, ApplianceLookUpDetailIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Perform the update on selected Items
        /// </summary>
        /// <returns></returns>
        public void UpdateApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUpDetail ApplianceLookUpDetailIn)
        {
            UpdateApplianceLookUpDetail(ApplianceLookUpTable, ApplianceLookUpDetailIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Delete the selected item
        /// </summary>
        /// <returns></returns>
        public void DeleteApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, int ApplianceLookUpDetailCode)
        {
            DeleteApplianceLookUpDetail(ApplianceLookUpTable, ApplianceLookUpDetailCode, Utilities.CreateSqlServer());
        }

        #region server level function

        /// <summary>
        /// Return whether the description exists
        /// </summary>
        public bool ApplianceLookUpDetail_Descriptuon_Exits_Check(ApplianceLookUpTable ApplianceLookUpTable, string descriptionIn, SQLServer server)
        {
            String SQL = "select ";
            SQL = SQL + "[Description]";
            // Table names come from the enum value's ToString with every underscore replaced by a
            // space. A value named A_B targets "[Appliance - A B]". This check only reads
            // Description, so it would also run on a table without Default.
            SQL = SQL + " from " + " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";
            // The description is passed through SqlHelpers.SafeSqlLiteral and then enclosed in
            // single quotes, and the match is on the whole text.
            SQL = SQL + " where [Description] = '" + SqlHelpers.SafeSqlLiteral(descriptionIn) + "' ";

            // SQL is assembled outside the try so the catch can put the exact failing statement
            // into the DataAccessException.
            try
            {
                DataTable Results = server.GetDataTable(SQL);


                // Check if the description exists
                if (Results.Rows.Count == 0)
                {
                    return false;
                }

                return true;

            }
            catch (Exception exe)
            {
                throw new DataAccessException(SQL, exe);
            }

        }

        /// <summary>
        /// Select all of the Appliances Lookup
        /// </summary>
        /// <returns></returns>
        public ArrayList SelectMultipleApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, SQLServer server)
        {
            // Starts empty, so a table with no rows returns an empty ArrayList, never null.
            ArrayList applianceLookUpDetailList = new ArrayList();

            String SQL = "select " ;
            SQL = SQL + "[Code]," ;
            SQL = SQL + "[Description], " ;
            SQL = SQL + "[Default]";
            SQL = SQL + " from " + " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";

            try
            {
                DataTable results = server.GetDataTable(SQL);

                // Add each record to the ArrayList
                foreach (DataRow myRow in results.Rows)
                {
                    ApplianceLookUpDetail applianceLookUpDetail = DataRowToApplianceLookUpDetail(myRow);
                    // Tags each item with the enum's ToString, with underscores unchanged, naming
                    // the source table. The single-row select below leaves this property unset.
                    applianceLookUpDetail.ApplianceLookUpTable = ApplianceLookUpTable.ToString();
                    applianceLookUpDetailList.Add(applianceLookUpDetail);
                }
                return applianceLookUpDetailList;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(SQL, exc);
            }

        }

        /// <summary>
        /// Select the selected item
        /// </summary>
        /// <returns></returns>
        public ApplianceLookUpDetail SelectApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, int code, SQLServer server)
        {
            String SQL ="select " ;
            SQL = SQL + "[Code]," ;
            SQL = SQL + "[Description], " ;
            SQL = SQL + "[Default]";
            SQL = SQL + " from "+ " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";
            // The integer code is appended as it stands. Code 3 on value A_B gives "select
            // [Code],[Description], [Default] from  [Appliance - A B] where code = 3".
            SQL = SQL + " where code = " + code;

            try
            {
                DataRow myRow = server.GetDataRow(SQL);
                // No matching row returns null, so callers must check before using the result.
                if (myRow == null) return (null);
                ApplianceLookUpDetail applianceLookUpDetail = DataRowToApplianceLookUpDetail(myRow);
                return (applianceLookUpDetail);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(SQL, exc);
            }
        }

        /// <summary>
        /// Create the item
        /// </summary>
        /// <returns></returns>
        public void CreateApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUpDetail ApplianceLookUpDetailIn, SQLServer server)
        {
            String SQL = "";
            // Inserts Description and Default only. ApplianceLookUpDetailIn.Code is not read here.
            SQL = "insert into " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "] ";
            SQL = SQL + "(";
            SQL = SQL + "[Description], " ;
            SQL = SQL + "[Default]";
            SQL = SQL + ") " ;

            SQL = SQL + "values ";
            SQL = SQL + "('" + SqlHelpers.SafeSqlLiteral(ApplianceLookUpDetailIn.Description) + "' ";
			// The text from SqlHelpers.ConvertBooleanToBit is enclosed in single quotes in this
			// insert. In the update below it is written without quotes.
			SQL = SQL + ", '" + SqlHelpers.ConvertBooleanToBit(ApplianceLookUpDetailIn.Default) + "' ";
            SQL = SQL + " )";

            try
            {
                server.Execute(SQL);
                return;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(SQL, exc);
            }
        }

        /// <summary>
        /// Perform the update on selected Items
        /// </summary>
        /// <returns></returns>
        public void UpdateApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUpDetail ApplianceLookUpDetailIn, SQLServer server)
        {
            // Overwrites both Description and Default, so a caller changing just one must first
            // load the row and pass the other value back unchanged.
            String SQL = "update " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]" + " set " ;
			SQL = SQL + "[Description] = '" + SqlHelpers.SafeSqlLiteral(ApplianceLookUpDetailIn.Description) + "', ";
			SQL = SQL + "[Default] = " + SqlHelpers.ConvertBooleanToBit(ApplianceLookUpDetailIn.Default);
            // The row is chosen by ApplianceLookUpDetailIn.Code, which must be the code of an
            // existing row. A code matching nothing leaves the statement changing no rows.
            SQL = SQL + " where [Code] = " + ApplianceLookUpDetailIn.Code;

            try
            {
                server.Execute(SQL);
                return;
            }
            catch (Exception exe)
            {
                throw new DataAccessException(SQL, exe);
            }
        }

        /// <summary>
        /// Delete the selected item
        /// </summary>
        /// <returns></returns>
        public void DeleteApplianceLookUpDetail(ApplianceLookUpTable ApplianceLookUpTable, int ApplianceLookUpDetailCode, SQLServer server)
        {
            // Deletes every row whose code equals ApplianceLookUpDetailCode. A code with no match
            // deletes nothing, and any failure reaches the caller as a DataAccessException.
            String SQL = "delete from " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]" + " where code = " + ApplianceLookUpDetailCode + ";";

            try
            {
                server.Execute(SQL);
                return;
            }
            catch (Exception exe)
            {
                throw new DataAccessException(SQL, exe);
            }

        }


        #endregion
    }
}
