/*
 * Reads and writes rows of the [Lookup - SubElements] table as LookupSubElement objects, each tied
 * to an element through ElementCode. Methods without a server argument create one with
 * Utilities.CreateSqlServer and pass it to the matching overload. A sub-element is found by its
 * own code, or by its element's code plus its name, and the list method returns the sub-elements
 * of one element. SQL is built by concatenation, with strings escaped by SqlHelpers.SafeSqlLiteral
 * and booleans turned into bits by SqlHelpers.ConvertBooleanToBit. Every failure is rethrown as
 * DataAccessException carrying the SQL.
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
	public class LookupSubElementDao
	{
		public LookupSubElementDao()
		{
		}

		public ArrayList SelectMultipleLookupSubElement(int ElementCode)
		{
			return this.SelectMultipleLookupSubElement(ElementCode, Utilities.CreateSqlServer());
		}

		public LookupSubElement SelectLookupSubElement(int SubelementCode)
		{
			return this.SelectLookupSubElement(SubelementCode, Utilities.CreateSqlServer());
		}

		public LookupSubElement SelectLookupSubElement(int ElementCode, string Subelement)
		{
			return this.SelectLookupSubElement(ElementCode, Subelement, Utilities.CreateSqlServer());
		}

		public void CreateLookupSubElement(LookupSubElement lookupsubelementIn)
		{
			this.CreateLookupSubElement(lookupsubelementIn, Utilities.CreateSqlServer());
		}

		public void UpdateLookupSubElement(LookupSubElement lookupsubelementIn)
		{
			this.UpdateLookupSubElement(lookupsubelementIn, Utilities.CreateSqlServer());
		}

		public void DeleteLookupSubElement(int SubelementCode)
		{
			this.DeleteLookupSubElement(SubelementCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Joins to [Lookup - Elements], so a sub-element is listed only if its ElementCode exists
		/// there. ElementCode, Marked and MenuOrder exist in both tables, so they are qualified
		/// with the sub-element table name, yet the result columns still come back under the bare
		/// names read below. An element with no sub-elements gives an empty list.
		/// </summary>
		public ArrayList SelectMultipleLookupSubElement(int ElementCode, SQLServer server)
		{
			ArrayList result = new ArrayList();
			string cmdStr = "select [Lookup - SubElements].[ElementCode],[Lookup - SubElements].[Marked],[Lookup - SubElements].[MenuOrder],[SubelementCode],[SubelementName] from [Lookup - SubElements] inner join [Lookup - Elements] on [Lookup - Elements].[ElementCode] = [Lookup - Subelements].[ElementCode] where [Lookup - Elements].[ElementCode] = " + ElementCode.ToString() + ";";
			try
			{
				DataTable myTable = server.GetDataTable(cmdStr);
				for (int i = 0; i < myTable.Rows.Count; i++)
				{
					DataRow myRow = myTable.Rows[i];
					LookupSubElement lookupsubelementOut = new LookupSubElement();
					lookupsubelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
					lookupsubelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
					lookupsubelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
					lookupsubelementOut.SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"]);
					lookupsubelementOut.SubelementName = ConvertAdapter.ToString(myRow["SubelementName"]);
					result.Add(lookupsubelementOut);
				}
				return result;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Looks up one sub-element by its own code without consulting the element table; returns
		/// null when no row matches.
		/// </summary>
		public LookupSubElement SelectLookupSubElement(int SubelementCode, SQLServer server)
		{
			string cmdStr = "select [ElementCode],[Marked],[MenuOrder],[SubelementCode],[SubelementName] from [Lookup - SubElements] where [SubelementCode] = " + SubelementCode.ToString() + ";";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				LookupSubElement lookupsubelementOut = new LookupSubElement();
				lookupsubelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
				lookupsubelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
				lookupsubelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
				lookupsubelementOut.SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"]);
				lookupsubelementOut.SubelementName = ConvertAdapter.ToString(myRow["SubelementName"]);
				return lookupsubelementOut;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Both the element code and the exact name must match, so the same name under another
		/// element is not found; returns null when no row matches.
		/// </summary>
		public LookupSubElement SelectLookupSubElement(int ElementCode, string Subelement, SQLServer server)
		{
			string cmdStr = "select [ElementCode],[Marked],[MenuOrder],[SubelementCode],[SubelementName] from [Lookup - SubElements] where [ElementCode] = " + ElementCode.ToString() + " and [SubelementName] = '" + SqlHelpers.SafeSqlLiteral(Subelement) + "';";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				LookupSubElement lookupsubelementOut = new LookupSubElement();
				lookupsubelementOut.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
				lookupsubelementOut.Marked = ConvertAdapter.ToBoolean(myRow["Marked"]);
				lookupsubelementOut.MenuOrder = ConvertAdapter.ToInt16(myRow["MenuOrder"]);
				lookupsubelementOut.SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"]);
				lookupsubelementOut.SubelementName = ConvertAdapter.ToString(myRow["SubelementName"]);
				return lookupsubelementOut;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// SubelementCode is left out of the insert, so the value set on the object is not stored.
		/// The ElementCode written must name an existing element for the row to appear in
		/// SelectMultipleLookupSubElement, because of its inner join.
		/// </summary>
		public void CreateLookupSubElement(LookupSubElement lookupsubelementIn, SQLServer server)
		{
			string cmdStr = "insert into [Lookup - SubElements] ([ElementCode],[Marked],[MenuOrder],[SubelementName]) values (" + lookupsubelementIn.ElementCode.ToString() + ", " + SqlHelpers.ConvertBooleanToBit(lookupsubelementIn.Marked) + ", " + lookupsubelementIn.MenuOrder.ToString() + ", '" + SqlHelpers.SafeSqlLiteral(lookupsubelementIn.SubelementName) + "' )";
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
		/// Keyed on SubelementCode; since ElementCode is in the set list, an update can move a
		/// sub-element to another element.
		/// </summary>
		public void UpdateLookupSubElement(LookupSubElement lookupsubelementIn, SQLServer server)
		{
			string cmdStr = "update [Lookup - SubElements] set [ElementCode] = " + lookupsubelementIn.ElementCode.ToString() + ", [Marked] = " + SqlHelpers.ConvertBooleanToBit(lookupsubelementIn.Marked) + ", [MenuOrder] = " + lookupsubelementIn.MenuOrder.ToString() + ", [SubelementName] = '" + SqlHelpers.SafeSqlLiteral(lookupsubelementIn.SubelementName) + "'  where [SubelementCode] = " + lookupsubelementIn.SubelementCode.ToString() + ";";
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
		/// Removes one sub-element by its code; the element row it belongs to is left untouched.
		/// </summary>
		public void DeleteLookupSubElement(int SubelementCode, SQLServer server)
		{
			string cmdStr = "delete from [Lookup - SubElements] where [SubelementCode] = " + SubelementCode.ToString() + ";";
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
