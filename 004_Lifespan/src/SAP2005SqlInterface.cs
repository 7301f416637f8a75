/*
 * Builds SQL statements by concatenating table names, field lists and criteria text, then runs
 * them through SQLServer instances from Lifespan.Core.Utilities.CreateSqlServer. Read helpers open
 * a data reader already positioned on its first row and rely on sqlCloseDR afterwards, which
 * closes the reader and disposes the shared SQLServer field. Aggregate and command helpers create
 * and dispose their own SQLServer per call. The FillList methods use sqlOpenDR2 to load query
 * results into WinForms combo boxes and list views.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient ;
using System.Data.SqlServerCe;
using Lifespan.Common ;

namespace Lifespan
{
	/// <summary>
	/// SQL Server routines.
	/// </summary>
    class SAP2005SqlInterface
    {


        /// <summary>
        /// Shared by the reader methods: sqlOpenDR reads through it, sqlOpenDR2 replaces it with a
        /// new instance, and sqlCloseDR disposes it.
        /// </summary>
        SQLServer SQLServer = Lifespan.Core.Utilities.CreateSqlServer();
        #region Methods needed to access the SQL Server

        /// <summary>
        /// Uses an empty order-by, so when several rows match, the row read depends on the
        /// database's return order.
        /// </summary>
        public bool sqlFindField(string strTableName, string strFieldName, ref object objFieldValue, string strWhereCriteria)
        {

            return this.sqlFindField(strTableName, strFieldName, ref objFieldValue, strWhereCriteria, "");
        }

        /// <summary>
        /// Reads strFieldName from the first matching row; brackets are removed because the reader
        /// names the column without them. objFieldValue is untouched when no row is found.
        /// </summary>
        public bool sqlFindField(string strTableName, string strFieldName, ref object objFieldValue, string strWhereCriteria, string strOrderBy)
        {
            System.Data.SqlClient.SqlDataReader rstRecord = null;
            bool functionReturnValue = false;
            functionReturnValue = this.sqlOpenDR(ref rstRecord, strTableName, strFieldName, strWhereCriteria, strOrderBy, 0);

            if (functionReturnValue)
            {
                //Remove MS Access quotes around field name.
                strFieldName = strFieldName.Replace("[", "");
                strFieldName = strFieldName.Replace("]", "");
                objFieldValue = rstRecord[strFieldName];
            }

            this.sqlCloseDR(ref rstRecord);

            return functionReturnValue;
        }

        /// <summary>
        /// Follows the same steps as the five-argument sqlFindField.
        /// </summary>
        public bool sqlFindField2(string strTableName, string strFieldName, ref object objFieldValue, string strWhereCriteria, string strOrderBy)
        {

            System.Data.SqlClient.SqlDataReader rstRecord = null;
            bool functionReturnValue = false;
            functionReturnValue = this.sqlOpenDR(ref rstRecord, strTableName, strFieldName, strWhereCriteria, strOrderBy, 0);

            if (functionReturnValue)
            {
                //Remove MS Access quotes around field name.
                strFieldName = strFieldName.Replace("[", "");
                strFieldName = strFieldName.Replace("]", "");
                objFieldValue = rstRecord[strFieldName];
            }
            this.sqlCloseDR(ref rstRecord);

            return functionReturnValue;
        }

        /// <summary>
        /// format the given string and adds the provided criterias
        /// </summary>
        /// <param name="strValue"></param>
        /// <returns></returns>
        public string sqlText(string strValue)
        {
            // Example: it's becomes 'it''s', a quoted SQL string literal.
            return "'" + sqlRemoveInvalid(strValue) + "'";
        }

        /// <summary>
        /// removes all illegal characters from the string provided
        /// </summary>
        /// <param name="strData"></param>
        /// <returns></returns>
        public string sqlRemoveInvalid(string strData)
        {
            // Only the single quote is altered, by doubling it.
            strData = strData.Replace("'", "''");
            return strData;
        }

        //Is passed a date string as dd/mm/yyyy (the data format used in the UK)
        //and returns the sql that converts it to a date.
        public string sqlTime(object dateString)
        {
            //Checks for error conditions.
            if (dateString == null)
                return "NULL";

            // Null or an empty string gives the unquoted SQL NULL keyword instead of a conversion.
            if (dateString.ToString().Length == 0)
                return "NULL";

            // SQL Server style 103 parses the quoted text as a day/month/year date.
            return "convert(smalldatetime, " + this.sqlText(dateString.ToString()) + ", 103)";
        }

        /// <summary>
        /// Selects every column, then returns true only when a first row could be read.
        /// </summary>
        public bool sqlHasRecords(string strTableName, string strWhereCriteria)
        {
            System.Data.SqlClient.SqlDataReader rstRecord = null;
            bool functionReturnValue = false;
            functionReturnValue = this.sqlOpenDR(ref rstRecord, strTableName, "", strWhereCriteria, "", 0);
            this.sqlCloseDR(ref rstRecord);
            return functionReturnValue;
        }

        public long sqlCount(string strTableName, string strCriteria)
        {
            // Criteria are wrapped in parentheses, so text containing OR stays grouped as one
            // condition.
            string strSQL = "SELECT COUNT(*) FROM [" + strTableName + "]";

            if (strCriteria != "")
                strSQL = strSQL + " WHERE (" + strCriteria + ")";

            // The aggregate comes back as a double and is narrowed to int before widening to long;
            // a SqlException yields 0.
            return (int)sqlExecuteAggregate(strSQL);
        }

        /// <summary>
        /// strSQL must supply everything after COUNT(*), starting at FROM, e.g. FROM [T] WHERE x =
        /// 1.
        /// </summary>
        public long sqlCount2(string strSQL)
        {
            strSQL = "SELECT COUNT(*) " + strSQL;
            return (int)sqlExecuteAggregate(strSQL);
        }

        //open the recordset
        public bool sqlOpenDR(ref System.Data.SqlClient.SqlDataReader dr, string strTableName)
        {
            return this.sqlOpenDR(ref dr, strTableName, "", "", "", 0);
        }

        public bool sqlOpenDR(ref System.Data.SqlClient.SqlDataReader dr, string strTableName, string strFieldList, string strWhereCriteria)
        {
            return this.sqlOpenDR(ref dr, strTableName, strFieldList, strWhereCriteria, "", 0);
        }

        /// <summary>
        /// Example: field list [A], top 5, criteria B = 1 and order A on table T build SELECT TOP 5
        /// [A] FROM [T] WHERE B = 1 ORDER BY A. Returns true only when the reader opened and is
        /// positioned on its first row.
        /// </summary>
        public bool sqlOpenDR(ref System.Data.SqlClient.SqlDataReader dr, string strTableName, string strFieldList, string strWhereCriteria, string strOrderBy, long lngTopRecords)
        {
            string strSQL = "";
            bool functionReturnValue = true;

            //Build the select statement.
            if (strFieldList != "")
            {
                if (lngTopRecords > 0)
                    strSQL = strSQL + "SELECT TOP " + lngTopRecords + " " + strFieldList + " ";
                else
                    strSQL = strSQL + "SELECT " + strFieldList + " ";
            }
            else if (lngTopRecords > 0)
                strSQL = strSQL + "SELECT TOP " + lngTopRecords + " * ";
            else
                strSQL = strSQL + "SELECT * ";

            strSQL = strSQL + "FROM [" + strTableName + "]";

            if (strWhereCriteria != "")
                strSQL = strSQL + " WHERE " + strWhereCriteria;

            if (strOrderBy != "")
                strSQL = strSQL + " ORDER BY " + strOrderBy;

            //Check for open Data reader.
            if ((dr != null) && (!dr.IsClosed))
                dr.Close();

            //Open Data reader.
            try
            {
                // Only a SqlException is caught and reported through sqlError; any other exception
                // propagates to the caller.
                dr = SQLServer.GetDataReader(strSQL);
            }
            catch (SqlException ex)
            {
                functionReturnValue = false;
                sqlError(ex);
            }

            if ((functionReturnValue) && (dr.IsClosed))
                functionReturnValue = false;

            if (functionReturnValue)
            {
                functionReturnValue = dr.Read();
            }

            return functionReturnValue;
        }

        //added strFromCriteria.
        public bool sqlUpdate(string strTableName, string strFieldList, string strWhereCriteria)
        {

            return this.sqlUpdate(strTableName, strFieldList, strWhereCriteria, "");
        }

        /// <summary>
        /// With strFromCriteria this builds the UPDATE ... SET ... FROM ... form, which lets the
        /// SET and WHERE refer to other joined tables.
        /// </summary>
        public bool sqlUpdate(string strTableName, string strFieldList, string strWhereCriteria, string strFromCriteria)
        {
            string strSQL = "";
            strSQL = strSQL + "UPDATE [" + strTableName + "] ";
            strSQL = strSQL + "SET " + strFieldList;

            if (strFromCriteria != "")
                strSQL = strSQL + " FROM " + strFromCriteria;//commningled with another table

            if (strWhereCriteria != "")
            {
                // The check is case-sensitive, so criteria already beginning with WHERE followed
                // by a space are appended as they are, without a second WHERE.
                if (!(strWhereCriteria.Contains("WHERE ")))
                {
                    strSQL = strSQL + " WHERE " + strWhereCriteria;
                }
                else
                {
                    strSQL = strSQL + " " + strWhereCriteria;
                }

            }

            //execute the sql
            return this.sqlExecuteCommand(strSQL);
        }

        /// <summary>
        /// Ends a reader session: after this the SQLServer field refers to a disposed instance, and
        /// sqlOpenDR2 creates a fresh one before its next query.
        /// </summary>
        public void sqlCloseDR(ref System.Data.SqlClient.SqlDataReader dr)
        {

            if ((dr != null) && (!dr.IsClosed))
                dr.Close();

            if (SQLServer != null)
            {
                SQLServer.Dispose();
            }
        }

        public void sqlError(System.Data.SqlClient.SqlException ex)
        {
            // Shows the SQL error message and code to the user through SAP2005General.InfoMessage
            // and does not rethrow.
            SAP2005General.InfoMessage("Error Description = " + ex.Message.ToString() + ", Error Code = " + ex.ErrorCode);
        }

        public double sqlExecuteAggregate(string strSQL)
        {
            double functionReturnValue = 0;
            // A separate SQLServer per call, so aggregates do not share state with the reader
            // field.
            SQLServer sqlCommand = Lifespan.Core.Utilities.CreateSqlServer();

            try
            {
                functionReturnValue = Lifespan.Common.ConvertAdapter.ToDouble(sqlCommand.ExecuteScalar(strSQL));
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                functionReturnValue = 0;
                sqlError(ex);
            }

            sqlCommand.Dispose();
            return functionReturnValue;
        }

        /// <summary>
        /// Failures surface as a thrown DataAccessException that holds the SQL text, so a value
        /// that is returned is always true.
        /// </summary>
        public bool sqlExecuteCommand(string strSQL)
        {
            bool functionReturnValue = true;
            SQLServer sqlCommand = Lifespan.Core.Utilities.CreateSqlServer();
            try
            {
                sqlCommand.Execute(strSQL);
            }
            catch (Exception ex)
            {
                functionReturnValue = false;
                throw new Lifespan.Common.DataAccessException(strSQL, ex);
            }

            sqlCommand.Dispose();
            return functionReturnValue;
        }

        /// <summary>
        /// Supplies a throwaway Label so callers without a label can use the full overload.
        /// </summary>
        public void FillListDB(ref System.Windows.Forms.ComboBox cb, string strSQL)
        {
            Label lbl = new Label();
            this.FillListDB(ref cb, strSQL, ref lbl);
        }

        public void FillListDB(ref System.Windows.Forms.ComboBox cb, string strSQL, ref System.Windows.Forms.Label lbl)
        {
            System.Data.SqlClient.SqlDataReader rstData = null;
            bool blnRecords = true;

            // When the query returns no rows, the combo box is left as it was: not enabled,
            // cleared or refilled.
            if (this.sqlOpenDR2(ref rstData, strSQL) == false)
            {
                sqlCloseDR(ref rstData);
                return;
            }

            //all ok so carry on.

            //Now enable controls.
            lbl.Enabled = true;
            cb.Enabled = true;
            cb.BackColor = System.Drawing.Color.White;

            //Reset combo.
            cb.Items.Clear();
            cb.Text = "";
            cb.BeginUpdate();

            // The reader already sits on the first row after sqlOpenDR2, so an item is added
            // before each Read; only column 0 of each row is used.
            while (blnRecords)
            {
                //Add item.
                cb.Items.Add(rstData[0]);
                blnRecords = rstData.Read();
            }
            cb.EndUpdate();
            sqlCloseDR(ref rstData);
        }

        //This function will fill the boxes of the listview
        public void FillListViewDB(ref System.Windows.Forms.ListView lv, string strSQL)
        {

            System.Data.SqlClient.SqlDataReader rstData = null;
            System.Windows.Forms.ListViewItem itemx;
            bool blnRecords = true;

            if (this.sqlOpenDR2(ref rstData, strSQL) == false)
            {
                sqlCloseDR(ref rstData);
                return;
            }

            lv.Enabled = true;
            lv.BackColor = System.Drawing.Color.White;
            //Reset listview.
            lv.Items.Clear();
            lv.Text = "";
            lv.BeginUpdate();

            // Column 0 goes to each item's Tag and column 1, as a string, to its visible text, so
            // the query must return at least two columns.
            while (blnRecords)
            {
                //Add item.
                itemx = new ListViewItem();
                itemx.Tag = rstData[0];
                itemx.Text = ConvertAdapter.ToString(rstData[1]);
                lv.Items.Add(itemx);
                blnRecords = rstData.Read();
            }
            lv.EndUpdate();
            sqlCloseDR(ref rstData);
        }

        public bool sqlOpenDR2(ref System.Data.SqlClient.SqlDataReader dr, string strSQL)
        {
            //best to use this for all select command sql

            bool functionReturnValue = true;
            // Replaces the shared field on every call, so each query gets its own SQLServer, later
            // disposed by sqlCloseDR.
            SQLServer = Lifespan.Core.Utilities.CreateSqlServer();

            //Check for open Data reader.
            if ((dr != null) && (!dr.IsClosed))
                dr.Close();

            //Open Data reader.
            try
            {
                dr = SQLServer.GetDataReader(strSQL);
            }
            catch (SqlException ex)
            {
                functionReturnValue = false;
                sqlError(ex);
            }

            if ((functionReturnValue) && (dr.IsClosed))
                functionReturnValue = false;

            if (functionReturnValue)
            {
                functionReturnValue = dr.Read();
            }

            // A reader without rows is closed here: the connection takes one open reader at a time.
            if (!functionReturnValue && dr != null)
                dr.Close();

            return functionReturnValue;
        }

        public bool sqlAppend(string strTableName, string strFieldList, string strValueList)
        {
            string strSQL = "";

            // Example: table T, fields [A], [B] and values 1, 'x' give INSERT INTO [T] ([A], [B])
            // VALUES (1, 'x').
            strSQL = strSQL + "INSERT INTO [" + strTableName + "] (" + strFieldList + ") ";
            strSQL = strSQL + "VALUES (" + strValueList + ")";

            return this.sqlExecuteCommand(strSQL);
        }

        public bool sqlDelete(string strTableName)
        {
            // With no criteria the statement has no WHERE clause and removes every row of the
            // table.
            return this.sqlDelete(strTableName, "");
        }

        public bool sqlDelete(string strTableName, string strWhereCriteria)
        {
            string strSQL = "";
            strSQL = strSQL + "DELETE FROM [" + strTableName + "]";

            if (strWhereCriteria != "")
                strSQL = strSQL + " WHERE " + strWhereCriteria;

            return this.sqlExecuteCommand(strSQL);
        }
        #endregion
    }
}
