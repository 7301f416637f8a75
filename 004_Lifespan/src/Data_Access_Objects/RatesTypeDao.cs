/*
 * Reads and writes rows of the [Lookup - Rates Types] table as RatesType objects with MenuOrder,
 * RatesTypeCode and Type. As in RatesGroupDao, each operation has one overload that makes a
 * connection object with Utilities.CreateSqlServer and forwards to one that takes a SQLServer. The
 * worker overloads build SQL text, run it, copy the columns into new RatesType objects, and
 * rethrow any failure as a DataAccessException holding the SQL text.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;
using System.Collections;

namespace Lifespan.Data_Access_Objects{
	public class RatesTypeDao
	{
		public RatesTypeDao()
		{
		}
		
        /// <summary>
        /// Opens a new SQLServer for this call only; to reuse one connection object, pass it in
        /// through the other overload.
        /// </summary>
        public ArrayList SelectMultipleRatesType()
        {
            return SelectMultipleRatesType(Utilities.CreateSqlServer());   
		}
		
		public RatesType SelectRatesType(int RatesTypeCode)
		{
			return SelectRatesType(RatesTypeCode, Utilities.CreateSqlServer());
		}
		/// <summary>
		/// Looks a type up by its Type text, the same column RatesGroupDao's string overload
		/// filters on.
		/// </summary>
		public RatesType SelectRatesType(string Type)
		{
			return SelectRatesType(Type, Utilities.CreateSqlServer());
		}
		
        public void CreateRatesType(RatesType ratestypeIn)
		{
			CreateRatesType(ratestypeIn, Utilities.CreateSqlServer());
		}
		
        public void UpdateRatesType(RatesType ratestypeIn)
		{
			UpdateRatesType(ratestypeIn, Utilities.CreateSqlServer());
		}
		
		public void DeleteRatesType(int RatesTypeCode)
		{
			DeleteRatesType(RatesTypeCode, Utilities.CreateSqlServer());
		}


        public ArrayList SelectMultipleRatesType(Lifespan.Common.SQLServer server)
        {
            ArrayList result = new ArrayList();
            // Rows come back sorted by MenuOrder, so list position follows menu position; with no
            // rows the list is empty, not null.
            string sqlCmd = "select [MenuOrder],[RatesTypeCode],[Type] from [Lookup - Rates Types] order by [MenuOrder];";
            try
            {
                DataTable myTable = server.GetDataTable(sqlCmd);
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    DataRow myRow = myTable.Rows[i];
                    RatesType transferres = new RatesType();
                    // MenuOrder is read as a 16-bit integer, unlike the 32-bit RatesTypeCode.
                    transferres.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    transferres.Type = ConvertAdapter.ToString(myRow["Type"]);
                    result.Add(transferres);
                }
                return result;
            }
            catch (Exception e)
            {
                throw new DataAccessException(sqlCmd, e);
            }

        }
        public RatesType SelectRatesType(int RatesTypeCode, Lifespan.Common.SQLServer server)
		{
			string sqlCmd = "select [MenuOrder],[RatesTypeCode],[Type] from [Lookup - Rates Types] where [RatesTypeCode] = " + RatesTypeCode + ";";
			try
			{
				// A null row becomes a null result, so callers must check for a missing type.
				DataRow myRow = server.GetDataRow(sqlCmd);
                if (myRow == null)
                {
                    return null;
                }
                else
                {
                    RatesType transferres = new RatesType();
                    transferres.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    transferres.Type = ConvertAdapter.ToString(myRow["Type"]);
                    return transferres;
                }
            }
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
        public RatesType SelectRatesType(string Type, Lifespan.Common.SQLServer server)
		{
            // The Type text goes through SqlHelpers.SafeSqlLiteral before being placed between
            // single quotes.
            string sqlCmd = "select [MenuOrder],[RatesTypeCode],[Type] from [Lookup - Rates Types] where [Type] = '" + SqlHelpers.SafeSqlLiteral(Type) + "';";
			try
			{
				DataRow myRow = server.GetDataRow(sqlCmd);
                if (myRow == null)
                {
                    return null;
                }
                else
                {
                    RatesType transferres = new RatesType();
                    transferres.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
                    transferres.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    transferres.Type = ConvertAdapter.ToString(myRow["Type"]);
                    return transferres;
                }
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}

        public void CreateRatesType(RatesType ratestypeIn, Lifespan.Common.SQLServer server)
		{
            // RatesTypeCode is not inserted, so the value on ratestypeIn is ignored and the new
            // code comes from the table. A caller that needs the new code can read it back with
            // SelectRatesType by Type.
            string sqlCmd = "insert into [Lookup - Rates Types] ([MenuOrder],[Type]) values (" + ratestypeIn.MenuOrder + ", '" + SqlHelpers.SafeSqlLiteral(ratestypeIn.Type) + "' )";
			try
			{
				server.Execute(sqlCmd);
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
		
        public void UpdateRatesType(RatesType ratestypeIn, Lifespan.Common.SQLServer server)
		{
            // Matches on RatesTypeCode and overwrites MenuOrder and Type; a code with no row
            // changes nothing and raises no error.
            string sqlCmd = "update [Lookup - Rates Types] set [MenuOrder] = " + ratestypeIn.MenuOrder + ", [Type] = '" + SqlHelpers.SafeSqlLiteral(ratestypeIn.Type) + "'  where [RatesTypeCode] = " + ratestypeIn.RatesTypeCode + ";";
			try
			{
				server.Execute(sqlCmd);
			}
			catch (Exception e)
			{
				throw new DataAccessException(sqlCmd, e);
			}
		}
		
		public void DeleteRatesType(int RatesTypeCode, Lifespan.Common.SQLServer server)
		{
            // Only the type row is deleted here; rows in [Lookup - Rates Groups] that carry this
            // RatesTypeCode are not touched by this statement.
            string sqlCmd = "delete from [Lookup - Rates Types] where [RatesTypeCode] = " + RatesTypeCode + ";";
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
