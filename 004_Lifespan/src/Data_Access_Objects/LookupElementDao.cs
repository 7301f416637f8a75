/*
 * Reads and writes rows of the [Lookup - Elements] table as LookupElement objects. Each method
 * without a server argument builds one with Utilities.CreateSqlServer and hands off to the
 * overload that takes an SQLServer, so callers can also pass one server to several calls. SQL text
 * is built by concatenation: strings go through SqlHelpers.SafeSqlLiteral inside quotes, booleans
 * through SqlHelpers.ConvertBooleanToBit, and numbers through ToString. Any failure is rethrown as
 * a DataAccessException carrying the SQL that failed, and single-row selects return null when no
 * row matches.
 */
using System;
using System.Collections;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using System.Data;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	public class LookupElementDao
	{
		public LookupElementDao()
		{
		}

		public ArrayList SelectMultipleLookupElement()
		{
			return this.SelectMultipleLookupElement(Utilities.CreateSqlServer());
		}

		public LookupElement SelectLookupElement(int ElementCode)
		{
			return this.SelectLookupElement(ElementCode, Utilities.CreateSqlServer());
		}

		public LookupElement SelectLookupElement(string Element)
		{
			return this.SelectLookupElement(Element, Utilities.CreateSqlServer());
		}

		public void CreateLookupElement(LookupElement lookupelementIn)
		{
			this.CreateLookupElement(lookupelementIn, Utilities.CreateSqlServer());
		}

		public void UpdateLookupElement(LookupElement lookupelementIn)
		{
			this.UpdateLookupElement(lookupelementIn, Utilities.CreateSqlServer());
		}

		public void DeleteLookupElement(int ElementCode)
		{
			this.DeleteLookupElement(ElementCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Maps each row to a new LookupElement in the order the query returns them. There is no
		/// order by clause, so MenuOrder is carried along but not used to sort. An empty table
		/// gives an empty list, not null.
		/// </summary>
		public ArrayList SelectMultipleLookupElement(SQLServer server)
		{
			ArrayList result = new ArrayList();
			string cmdStr = "select [ElementCode],[ElementName],[Marked],[MenuOrder] from [Lookup - Elements];";
			try
			{
				DataTable myTable = server.GetDataTable(cmdStr);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					LookupElement lookupelementOut = new LookupElement();
					lookupelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
					lookupelementOut.ElementName = ConvertAdapter.ToString(myRow["ElementName"]);
					lookupelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
					lookupelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
					result.Add(lookupelementOut);
				}
				return result;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Looks up one element by its code; ElementCode is an int, so it goes into the SQL
		/// unquoted.
		/// </summary>
		public LookupElement SelectLookupElement(int ElementCode, SQLServer server)
		{
			string cmdStr = "select [ElementCode],[ElementName],[Marked],[MenuOrder] from [Lookup - Elements] where [ElementCode] = " + ElementCode.ToString() + ";";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				LookupElement lookupelementOut = new LookupElement();
				lookupelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
				lookupelementOut.ElementName = ConvertAdapter.ToString(myRow["ElementName"]);
				lookupelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
				lookupelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
				return lookupelementOut;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Looks up one element by an exact match on its name, quoted after escaping.
		/// </summary>
		public LookupElement SelectLookupElement(string Element, SQLServer server)
		{
			string cmdStr = "select [ElementCode],[ElementName],[Marked],[MenuOrder] from [Lookup - Elements] where [ElementName] = '" + SqlHelpers.SafeSqlLiteral(Element) + "';";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				LookupElement lookupelementOut = new LookupElement();
				lookupelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
				lookupelementOut.ElementName = ConvertAdapter.ToString(myRow["ElementName"]);
				lookupelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
				lookupelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
				return lookupelementOut;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// ElementCode is not in the insert column list, so any value set on lookupelementIn is not
		/// stored.
		/// </summary>
		public void CreateLookupElement(LookupElement lookupelementIn, SQLServer server)
		{
			string cmdStr = "insert into [Lookup - Elements] ([ElementName],[Marked],[MenuOrder]) values ('" + SqlHelpers.SafeSqlLiteral(lookupelementIn.ElementName) + "' , " + SqlHelpers.ConvertBooleanToBit(lookupelementIn.Marked) + ", " + lookupelementIn.MenuOrder.ToString() + ")";
			try
			{
				server.Execute(cmdStr);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Rewrites name, Marked and MenuOrder on the row whose ElementCode matches; the code
		/// itself serves only as the key.
		/// </summary>
		public void UpdateLookupElement(LookupElement lookupelementIn, SQLServer server)
		{
			string cmdStr = "update [Lookup - Elements] set [ElementName] = '" + SqlHelpers.SafeSqlLiteral(lookupelementIn.ElementName) + "' , [Marked] = " + SqlHelpers.ConvertBooleanToBit(lookupelementIn.Marked) + ", [MenuOrder] = " + lookupelementIn.MenuOrder.ToString() + " where [ElementCode] = " + lookupelementIn.ElementCode.ToString() + ";";
			try
			{
				server.Execute(cmdStr);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Removes the element row with this code; a code with no row gives a delete that matches
		/// nothing.
		/// </summary>
		public void DeleteLookupElement(int ElementCode, SQLServer server)
		{
			string cmdStr = "delete from [Lookup - Elements] where [ElementCode] = " + ElementCode.ToString() + ";";
			try
			{
				server.Execute(cmdStr);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}
	}
}
