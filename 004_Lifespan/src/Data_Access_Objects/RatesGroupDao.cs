/*
 * Reads and writes rows of the [Lookup - Rates Groups] table as RatesGroup objects with Group,
 * Marked, RatesGroupCode and RatesTypeCode. Every select, create, update and delete operation has
 * two overloads: one makes a connection object with Utilities.CreateSqlServer and forwards to the
 * other, which takes a SQLServer so several calls can share one. The worker overloads build SQL
 * text, run it through GetDataTable, GetDataRow or Execute, and copy the four columns into new
 * RatesGroup objects. Any failure is rethrown as a DataAccessException holding the SQL text. No
 * state is kept between calls.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using System.Collections;

namespace Lifespan.Data_Access_Objects{
	public class RatesGroupDao
	{
		public RatesGroupDao()
		{
		}
		
		/// <summary>
		/// Creates a new SQLServer for this one call; to run several operations on one connection
		/// object, use the overload that takes a server.
		/// </summary>
		public ArrayList SelectMultipleRatesGroup(int RatesTypeCode)
		{
			return SelectMultipleRatesGroup(RatesTypeCode, Utilities.CreateSqlServer());
		}
        /// <summary>
        /// Looks groups up by the rate type's Type text rather than its numeric code; the join is
        /// built in the overload that takes a server.
        /// </summary>
        public ArrayList SelectMultipleRatesGroup(string RatesType)
        {
            return SelectMultipleRatesGroup(RatesType, Utilities.CreateSqlServer());
        }
		
		public RatesGroup SelectRatesGroup(int RatesGroupCode)
		{
			return SelectRatesGroup(RatesGroupCode, Utilities.CreateSqlServer());
		}
        public RatesGroup SelectRatesGroup(int RatesTypeCode, string RatesGroup)
		{
			return SelectRatesGroup(RatesTypeCode, RatesGroup, Utilities.CreateSqlServer());
		}
		
		public void CreateRatesGroup(RatesGroup ratesgroupIn)
		{
			CreateRatesGroup(ratesgroupIn, Utilities.CreateSqlServer());
		}
		
		public void UpdateRatesGroup(RatesGroup ratesgroupIn)
		{
			UpdateRatesGroup(ratesgroupIn, Utilities.CreateSqlServer());
		}
		
		public void DeleteRatesGroup(int RatesGroupCode)
		{
			DeleteRatesGroup(RatesGroupCode, Utilities.CreateSqlServer());
		}

        /// <summary>
        /// Maps one row with the same four columns the select statements return; a row missing any
        /// of them makes the DataRow indexer throw, and that exception is not wrapped in
        /// DataAccessException here.
        /// </summary>
        public RatesGroup DataRowToRatesGroup(DataRow myRow)
        {
            RatesGroup transferres = new RatesGroup();
            transferres.Group = ConvertAdapter.ToString(myRow["Group"]);
            transferres.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
            transferres.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
            transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
            return transferres;
        }

        /// <summary>
        /// Returns an empty list, not null, when the type has no groups.
        /// </summary>
        public ArrayList SelectMultipleRatesGroup(int RatesTypeCode, Lifespan.Common.SQLServer server)
		{
			ArrayList result = new ArrayList();
			// The integer is concatenated directly, so RatesTypeCode 4 gives "... where
			// [RatesTypeCode] = 4;". [Group] is bracketed because GROUP is a reserved word in SQL.
			string sqlCmd = "select [Group],[Marked],[RatesGroupCode],[RatesTypeCode] from [Lookup - Rates Groups] where [RatesTypeCode] = " + RatesTypeCode + ";";
			try
			{
				DataTable myTable = server.GetDataTable(sqlCmd);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					RatesGroup transferres = new RatesGroup();
					transferres.Group = ConvertAdapter.ToString(myRow["Group"]);
					transferres.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
					transferres.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
					transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
					result.Add(transferres);
				}
				return result;
			}
			catch (Exception e)
			{
				// Any failure, including a conversion error inside the loop, reaches the caller as
				// DataAccessException with the SQL text attached, so callers handle one exception
				// type.
				throw new DataAccessException(sqlCmd, e);
			}

		}

        public ArrayList SelectMultipleRatesGroup(string RatesType, Lifespan.Common.SQLServer server)
        {
            ArrayList result = new ArrayList();
            // The filter is on the Type text in [Lookup - Rates Types], so the two tables are
            // joined on RatesTypeCode. That column is qualified in the select list because both
            // tables have it, and the result column keeps the plain name RatesTypeCode read below.
            // The text goes through SqlHelpers.SafeSqlLiteral before being placed inside the
            // quotes.
            string sqlCmd = "select [Group],[Marked],[RatesGroupCode],[Lookup - Rates Types].[RatesTypeCode] " + "from [Lookup - Rates Groups] inner join [Lookup - Rates Types] on " + "[Lookup - Rates Types].[RatesTypeCode] = [Lookup - Rates Groups].[RatesTypeCode] where " + "[Lookup - Rates Types].[Type] = '" + SqlHelpers.SafeSqlLiteral(RatesType) + "';"; 
            try
            {
                DataTable myTable = server.GetDataTable(sqlCmd);
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    DataRow myRow = myTable.Rows[i];
                    RatesGroup transferres = new RatesGroup();
                    transferres.Group = ConvertAdapter.ToString(myRow["Group"]);
                    transferres.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
                    transferres.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    result.Add(transferres);
                }
                return result;
            }
            catch (Exception e)
            {
                throw new DataAccessException(sqlCmd, e);
            }

        }

        public RatesGroup SelectRatesGroup(int RatesGroupCode, Lifespan.Common.SQLServer server)
		{
			string sqlCmd = "select [Group],[Marked],[RatesGroupCode],[RatesTypeCode] from [Lookup - Rates Groups] where [RatesGroupCode] = " + RatesGroupCode + ";";
			try
			{
				// A null row means no group has this code, and the caller gets null rather than an
				// exception.
				DataRow myRow = server.GetDataRow(sqlCmd);
                if (myRow == null)
                {
                    return null;
                }
                else
                {
                    RatesGroup transferres = new RatesGroup();
                    transferres.Group = ConvertAdapter.ToString(myRow["Group"]);
                    transferres.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
                    transferres.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    return transferres;
                }
            }
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
        public RatesGroup SelectRatesGroup(int RatesTypeCode, string ratesGroup, Lifespan.Common.SQLServer server)
		{
			// Finds a group by its name within one rate type; both conditions must hold, so the
			// same name under another type is not returned.
			string sqlCmd = "select [Group],[Marked],[RatesGroupCode],[RatesTypeCode] from [Lookup - Rates Groups] where [RatesTypeCode] = " + RatesTypeCode + " and [Group] = '" + SqlHelpers.SafeSqlLiteral(ratesGroup) + "';";
			try
			{
				DataRow myRow = server.GetDataRow(sqlCmd);
                if (myRow == null)
                {
                    return null;
                }
                else
                {
                    RatesGroup transferres = new RatesGroup();
                    transferres.Group = ConvertAdapter.ToString(myRow["Group"]);
                    transferres.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
                    transferres.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    return transferres;
                }
            }
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}

		public void CreateRatesGroup(RatesGroup ratesgroupIn, Lifespan.Common.SQLServer server)
		{
			// RatesGroupCode is left out of the column list, so the new row's code comes from the
			// table and the value on ratesgroupIn is not used. Marked is written through
			// ConvertBooleanToBit.
			string sqlCmd = "insert into [Lookup - Rates Groups] ([Group],[Marked],[RatesTypeCode]) values ('" + SqlHelpers.SafeSqlLiteral(ratesgroupIn.Group) + "' , " + SqlHelpers.ConvertBooleanToBit(ratesgroupIn.Marked) + ", " + ratesgroupIn.RatesTypeCode + ")";
			try
			{
				server.Execute(sqlCmd);
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
		
		public void UpdateRatesGroup(RatesGroup ratesgroupIn, Lifespan.Common.SQLServer server)
		{
			// Overwrites Group, Marked and RatesTypeCode of the row whose RatesGroupCode matches.
			// If no row matches, the statement changes nothing and no error is raised.
			string sqlCmd = "update [Lookup - Rates Groups] set [Group] = '" + SqlHelpers.SafeSqlLiteral(ratesgroupIn.Group) + "' , [Marked] = " + SqlHelpers.ConvertBooleanToBit(ratesgroupIn.Marked) + ", [RatesTypeCode] = " + ratesgroupIn.RatesTypeCode + " where [RatesGroupCode] = " + ratesgroupIn.RatesGroupCode + ";";
			try
			{
				server.Execute(sqlCmd);
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
		
		public void DeleteRatesGroup(int RatesGroupCode, Lifespan.Common.SQLServer server)
		{
			// Deleting a code that has no row affects nothing and is not reported to the caller.
			string sqlCmd = "delete from [Lookup - Rates Groups] where [RatesGroupCode] = " + RatesGroupCode + ";";
			try
			{
				server.Execute(sqlCmd);
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
	}
}
