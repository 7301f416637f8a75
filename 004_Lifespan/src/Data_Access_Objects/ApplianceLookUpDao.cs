/*
 * Reads and writes rows of the appliance lookup tables, where each row is a Code and a
 * Description, and all the tables share one layout but have different names. Which table is used
 * comes from an ApplianceLookUpTable value, whose name is turned into the bracketed table name
 * inside each SQL string. The public methods without a server argument each get a fresh SQLServer
 * from Utilities.CreateSqlServer() and pass it to the overload of the same name under the server
 * level region. Those overloads build the SQL text, run it, and map result rows through
 * DataRowToApplianceLookUp. They wrap any failure in a DataAccessException.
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
    public class ApplianceLookUpDao
    {
        /// <summary>
        /// Primary Constructor
        /// </summary>
        public ApplianceLookUpDao() { ; }

        /// <summary>
        /// Converts a data row into a transfer class and returns it.
        /// </summary>
        /// <param name="myRow"></param>
        /// <returns></returns>
        ApplianceLookUp DataRowToApplianceLookUp(DataRow myRow)
        {
            // Reads the Code and Description columns by name through ConvertAdapter, so the row
            // must carry both columns. Both select methods below supply them.
            ApplianceLookUp myApplianceLookUp = new ApplianceLookUp();
            myApplianceLookUp.Code = ConvertAdapter.ToInt32(myRow["Code"]);
            myApplianceLookUp.Description = ConvertAdapter.ToString(myRow["Description"]);
            return myApplianceLookUp;
        }

        /// <summary>
        /// Select all of the Appliances Lookup
        /// </summary>
        /// <returns></returns>
        public ArrayList SelectMultipleApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable)
        {
            // Each call here opens its own server. To run several statements against one SQLServer
            // instance, call the server level overloads directly with a shared server.
            return SelectMultipleApplianceLookUp(ApplianceLookUpTable, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Select the selected Appliances Lookup
        /// </summary>
        /// <returns></returns>
        public ApplianceLookUp SelectApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, int code)
        {
            return SelectApplianceLookUp(ApplianceLookUpTable, code, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Return wherther the description exists
        /// </summary>
        public bool ApplianceLookUp_Descriptuon_Exits_Check(ApplianceLookUpTable ApplianceLookUpTable, string descriptionIn)
        {
            // Returns true when at least one row matches, so a table that already holds duplicates
            // still gives true. Callers can check this before a create or update to keep
            // descriptions from repeating.
            return ApplianceLookUp_Descriptuon_Exits_Check(ApplianceLookUpTable, descriptionIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Create the item
        /// </summary>
        /// <returns></returns>
        public void CreateApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUp ApplianceLookUpIn)
        {
            CreateApplianceLookUp(ApplianceLookUpTable, ApplianceLookUpIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Perform the update on selected Items
        /// </summary>
        /// <returns></returns>
        public void UpdateApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUp ApplianceLookUpIn)
        {
            UpdateApplianceLookUp(ApplianceLookUpTable, ApplianceLookUpIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Delete the selected item
        /// </summary>
        /// <returns></returns>
        public void DeleteApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, int ApplianceLookUpCode)
        {
            DeleteApplianceLookUp(ApplianceLookUpTable, ApplianceLookUpCode, Utilities.CreateSqlServer());
        }

        #region server level function

        /// <summary>
        /// Return whether the description exists
        /// </summary>
        public bool ApplianceLookUp_Descriptuon_Exits_Check(ApplianceLookUpTable ApplianceLookUpTable, string descriptionIn, SQLServer server)
        {
            String SQL = "select ";
            SQL = SQL + "[Description]";
            // The table name is the enum value's ToString with every underscore turned into a
            // space, then bracketed. A value named A_B gives "[Appliance - A B]". The same
            // expression appears in every method here, so all of them must agree on that naming.
            SQL = SQL + " from " + " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";
            // The description is passed through SqlHelpers.SafeSqlLiteral before it is placed
            // between single quotes. The match is an equality test on the whole text.
            SQL = SQL + " where [Description] = '" + SqlHelpers.SafeSqlLiteral(descriptionIn) + "' ";

            // The SQL string is built before the try, so the catch can hand the exact statement to
            // DataAccessException along with the original exception.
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
        public ArrayList SelectMultipleApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, SQLServer server)
        {
            // The list starts empty, so a table with no rows gives back an empty ArrayList rather
            // than null.
            ArrayList applianceLookUpList = new ArrayList();

            String SQL = "select " ;
            SQL = SQL + "[Code]," ;
            SQL = SQL + "[Description]" ;
            SQL = SQL + " from " + " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";

            try
            {
                DataTable results = server.GetDataTable(SQL);

                // Add each record to the ArrayList
                foreach (DataRow myRow in results.Rows)
                {
                    ApplianceLookUp appliance = DataRowToApplianceLookUp(myRow);
                    // Each item is stamped with the enum's ToString, with its underscores kept,
                    // recording which table it came from. SelectApplianceLookUp below does not set
                    // this property.
                    appliance.ApplianceLookUpTable = ApplianceLookUpTable.ToString();
                    applianceLookUpList.Add(appliance);
                }
                return applianceLookUpList;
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
        public ApplianceLookUp SelectApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, int code, SQLServer server)
        {
            String SQL ="select " ;
            SQL = SQL + "[Code]," ;
            SQL = SQL + "[Description]" ;
            SQL = SQL + " from "+ " [Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]";
            // The integer is appended as it is. Code 5 on value A_B gives "select
            // [Code],[Description] from  [Appliance - A B] where code = 5".
            SQL = SQL + " where code = " + code;

            try
            {
                DataRow myRow = server.GetDataRow(SQL);
                // A code with no matching row yields null instead of an exception, so callers must
                // test the result.
                if (myRow == null) return (null);
                ApplianceLookUp applianceLookUp = DataRowToApplianceLookUp(myRow);
                return (applianceLookUp);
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
        public void CreateApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUp ApplianceLookUpIn, SQLServer server)
        {
            String SQL = "";
            // Only Description is written. ApplianceLookUpIn.Code is not read by this insert.
            SQL = "insert into " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "] ";
            SQL = SQL + "(";
            SQL = SQL + "[Description]" ;
            SQL = SQL + ") " ;

            SQL = SQL + "values ";
            SQL = SQL + "('" + SqlHelpers.SafeSqlLiteral(ApplianceLookUpIn.Description) + "' ";
            SQL = SQL + ")";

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
        public void UpdateApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, ApplianceLookUp ApplianceLookUpIn, SQLServer server)
        {
            String SQL = "update " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]" + " set " ;
			SQL = SQL + "[Description] = '" + SqlHelpers.SafeSqlLiteral(ApplianceLookUpIn.Description) + "'";
            // Only Description changes. The row is picked by ApplianceLookUpIn.Code, so the object
            // should hold the code of a row read earlier. A code that matches nothing leaves the
            // statement changing no rows.
            SQL = SQL + " where [Code] = " + ApplianceLookUpIn.Code + ";";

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
        public void DeleteApplianceLookUp(ApplianceLookUpTable ApplianceLookUpTable, int ApplianceLookUpCode, SQLServer server)
        {
            // Removes every row whose code equals ApplianceLookUpCode. A code with no match
            // removes nothing.
            String SQL = "delete from " + "[Appliance - " + ApplianceLookUpTable.ToString().Replace("_", " ") + "]" + " where code = " + ApplianceLookUpCode + ";";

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
