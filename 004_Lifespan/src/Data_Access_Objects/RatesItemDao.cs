/*
 * Reads and writes rows of the [Lookup - Rates Items] table as RatesItem objects, with the columns
 * Item, Marked, RatesGroupCode, RatesItemCode and SpecialistCode. Each adapter overload gets a
 * server object from Lifespan.Core.Utilities.CreateSqlServer() and forwards to the full overload,
 * which runs against a SQLServer supplied by the caller. The full overloads concatenate the
 * arguments into one SQL statement and execute it. They map result columns through ConvertAdapter,
 * and Marked goes back out through SqlHelpers.ConvertBooleanToBit. Any caught exception is
 * rethrown as a DataAccessException holding the SQL text.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	public class RatesItemDao
	{
		public RatesItemDao()
		{}

		#region Adapter Method
		/// <summary>
		/// Lists every item of one rates group; when none match, the result is an empty ArrayList,
		/// never null.
		/// </summary>
		public System.Collections.ArrayList SelectMultipleRatesItem(int RatesGroupCode)
		{
			return SelectMultipleRatesItem(RatesGroupCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public Lifespan.Transfer_Objects.RatesItem SelectRatesItem(int RatesItemCode)
		{
			return SelectRatesItem(RatesItemCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public Lifespan.Transfer_Objects.RatesItem SelectRatesItem(int RatesGroupCode,string Item)
		{
			return SelectRatesItem(RatesGroupCode,Item, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void CreateRatesItem(Lifespan.Transfer_Objects.RatesItem ratesitemIn)
		{
			CreateRatesItem(ratesitemIn, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void UpdateRatesItem(Lifespan.Transfer_Objects.RatesItem ratesitemIn)
		{
			UpdateRatesItem(ratesitemIn, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void DeleteRatesItem(int RatesItemCode)
		{
			DeleteRatesItem(RatesItemCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		
		/// <summary>
		/// Maps all five columns; the select methods below repeat this mapping inline, so a schema
		/// change has to be made in each copy.
		/// </summary>
		public Lifespan.Transfer_Objects.RatesItem DataRowToRatesItem(DataRow myRow)
		{
			return new Lifespan.Transfer_Objects.RatesItem() { Item = ConvertAdapter.ToString(myRow["Item"]),
														   Marked = ConvertAdapter.ToBoolean(myRow["Marked"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]),
														   RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]),
														   SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]) };
		}
		#endregion

		#region Full Method
		public System.Collections.ArrayList SelectMultipleRatesItem(int RatesGroupCode,SQLServer server)
		{
			System.Collections.ArrayList objList = new System.Collections.ArrayList();
			// For RatesGroupCode 3 the statement ends "where [RatesGroupCode] = 3;", with the
			// integer joined directly into the text.
			string sqlExec = "select [Item],[Marked],[RatesGroupCode],[RatesItemCode],[SpecialistCode] from [Lookup - Rates Items] where [RatesGroupCode] = " + RatesGroupCode + ";";
			try
			{
				DataTable table = server.GetDataTable(sqlExec);
				for (int i = 0; i < table.Rows.Count; i++)
				{
					DataRow myRow = table.Rows[i];
					Lifespan.Transfer_Objects.RatesItem objItem = new Lifespan.Transfer_Objects.RatesItem();
					objItem.Item = ConvertAdapter.ToString(myRow["Item"]);
					// Marked is read through ConvertAdapter.ToBoolean, the counterpart of the
					// ConvertBooleanToBit used when writing.
					objItem.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
					objItem.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
					objItem.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
					objItem.SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]);
					objList.Add(objItem);
				}
				return objList;
			}
			catch (Exception exDetailed)
			{
				// The caught exception is passed on together with the statement text, so failures
				// from any of these methods show which SQL ran.
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public Lifespan.Transfer_Objects.RatesItem SelectRatesItem(int RatesItemCode,SQLServer server)
		{
			string sqlExec = "select [Item],[Marked],[RatesGroupCode],[RatesItemCode],[SpecialistCode] from [Lookup - Rates Items] where [RatesItemCode] = " + RatesItemCode + ";";
			try
			{
				DataRow myRow =  server.GetDataRow(sqlExec);
				// When GetDataRow finds no row for the code, null is returned instead of throwing,
				// so callers must check for it.
				if (myRow == null)
				{
					return null;
				}
				else
				{
					return new Lifespan.Transfer_Objects.RatesItem() { Item = ConvertAdapter.ToString(myRow["Item"]),
														   Marked = ConvertAdapter.ToBoolean(myRow["Marked"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]),
														   RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]),
														   SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]) };
				}
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public Lifespan.Transfer_Objects.RatesItem SelectRatesItem(int RatesGroupCode,string Item,SQLServer server)
		{
			// Finds an item by its text within one rates group. Item passes through
			// SqlHelpers.SafeSqlLiteral and is then wrapped in single quotes, while RatesGroupCode
			// is joined as is.
			string sqlExec = "select [Item],[Marked],[RatesGroupCode],[RatesItemCode],[SpecialistCode] from [Lookup - Rates Items] where [RatesGroupCode] = " + RatesGroupCode + " and [Item] = '" + SqlHelpers.SafeSqlLiteral(Item) + "';";
			try
			{
				DataRow myRow =  server.GetDataRow(sqlExec);
				if (myRow == null)
				{
					return null;
				}
				else
				{
					return new Lifespan.Transfer_Objects.RatesItem() { Item = ConvertAdapter.ToString(myRow["Item"]),
														   Marked = ConvertAdapter.ToBoolean(myRow["Marked"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]),
														   RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]),
														   SpecialistCode = ConvertAdapter.ToInt32(myRow["SpecialistCode"]) };
				}
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		
		public void CreateRatesItem(Lifespan.Transfer_Objects.RatesItem ratesitemIn,SQLServer server)
		{
			// RatesItemCode is not inserted, so the table assigns it and ratesitemIn keeps
			// whatever code it had. Marked becomes a bit value through ConvertBooleanToBit, and
			// SpecialistCode is written as a plain integer.
			string sqlExec = "insert into [Lookup - Rates Items] ([Item],[Marked],[RatesGroupCode],[SpecialistCode]) values ('" + SqlHelpers.SafeSqlLiteral(ratesitemIn.Item) + "' , " + SqlHelpers.ConvertBooleanToBit(ratesitemIn.Marked) + ", " + ratesitemIn.RatesGroupCode + ", " + ratesitemIn.SpecialistCode + ")";
			try
			{
				server.Execute(sqlExec);
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}

		public void UpdateRatesItem(Lifespan.Transfer_Objects.RatesItem ratesitemIn,SQLServer server)
		{
			// Every column except the key is overwritten from ratesitemIn, so a partly filled
			// object also writes its defaults. The row is chosen by ratesitemIn.RatesItemCode.
			string sqlExec = "update [Lookup - Rates Items] set [Item] = '" + SqlHelpers.SafeSqlLiteral(ratesitemIn.Item) + "' , [Marked] = " + SqlHelpers.ConvertBooleanToBit(ratesitemIn.Marked) + ", [RatesGroupCode] = " + ratesitemIn.RatesGroupCode + ", [SpecialistCode] = " + ratesitemIn.SpecialistCode + " where [RatesItemCode] = " + ratesitemIn.RatesItemCode + ";";
			try
			{
				server.Execute(sqlExec);
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public void DeleteRatesItem(int RatesItemCode,SQLServer server)
		{
			// Deletes by key only; an unknown RatesItemCode matches no rows.
			string sqlExec = "delete from [Lookup - Rates Items] where [RatesItemCode] = " + RatesItemCode + ";";
			try
			{
				server.Execute(sqlExec);
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		
		#endregion
	}
}
