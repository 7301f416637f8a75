/*
 * Reads and writes rows of the [Lookup - Scaffold] table as LookupScaffold objects. Every method
 * here takes its SQLServer from the caller, and both selects share DataRowToLookupScaffold to map
 * a row. A scaffold is found either by its code or by the combination of Location, Type and
 * Height. Failures are rethrown as DataAccessException with the SQL text.
 */
using System;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using System.Data;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	public class LookupScaffoldDao
	{
		public LookupScaffoldDao()
		{
		}

		/// <summary>
		/// Copies the six columns of a row into a new LookupScaffold; the row must contain all of
		/// them under these names, which both select statements list.
		/// </summary>
		public LookupScaffold DataRowToLookupScaffold(DataRow myRow)
		{
			LookupScaffold lookupscaffoldOut = new LookupScaffold();
			lookupscaffoldOut.Cost = ConvertAdapter.ToDouble(myRow["Cost"]);
			lookupscaffoldOut.Height = ConvertAdapter.ToString(myRow["Height"]);
			lookupscaffoldOut.Location = ConvertAdapter.ToString(myRow["Location"]);
			lookupscaffoldOut.ScaffoldCode = ConvertAdapter.ToString(myRow["ScaffoldCode"]);
			lookupscaffoldOut.Type = ConvertAdapter.ToString(myRow["Type"]);
			lookupscaffoldOut.Unit = ConvertAdapter.ToString(myRow["Unit"]);
			return lookupscaffoldOut;
		}

		/// <summary>
		/// ScaffoldCode is taken as an int here and written unquoted, while insert and update treat
		/// it as a quoted string; returns null when no row matches.
		/// </summary>
		public LookupScaffold SelectLookupScaffold(int ScaffoldCode, SQLServer server)
		{
			string cmdStr = "select [Cost],[Height],[Location],[ScaffoldCode],[Type],[Unit] from [Lookup - Scaffold] where [ScaffoldCode] = " + ScaffoldCode.ToString() + ";";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				return this.DataRowToLookupScaffold(myRow);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		/// <summary>
		/// Location, Type and Height must all match exactly; returns null when no row does.
		/// </summary>
		public LookupScaffold SelectLookupScaffold(string Location, string Type, string Height, SQLServer server)
		{
			string cmdStr = "select [Cost],[Height],[Location],[ScaffoldCode],[Type],[Unit] from [Lookup - Scaffold] where [Location] = '" + SqlHelpers.SafeSqlLiteral(Location) + "'  and [Type] = '" + SqlHelpers.SafeSqlLiteral(Type) + "'  and [Height] = '" + SqlHelpers.SafeSqlLiteral(Height) + "' ";
			try
			{
				DataRow myRow = server.GetDataRow(cmdStr);
				if (myRow == null)
				{
					return null;
				}
				return this.DataRowToLookupScaffold(myRow);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(cmdStr, ex);
			}
		}

		public void CreateLookupScaffold(LookupScaffold lookupscaffoldIn, SQLServer server)
		{
			// Cost goes in through double.ToString() with the invariant culture, so the decimal
			// separator is always a point whatever the current culture, and the SQL reads a value
			// such as 12.5 as a single value.
			string cmdStr = "insert into [Lookup - Scaffold] ([Cost],[Height],[Location],[ScaffoldCode],[Type],[Unit]) values (" + lookupscaffoldIn.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Height) + "' , '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Location) + "' , '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.ScaffoldCode) + "' , '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Type) + "' , '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Unit) + "' )";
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
		/// The row to change is found by ScaffoldCode, and the same value is written back, so this
		/// call cannot change a scaffold's code. Example: an object with ScaffoldCode S1 updates
		/// only rows whose code is 'S1'.
		/// </summary>
		public void UpdateLookupScaffold(LookupScaffold lookupscaffoldIn, SQLServer server)
		{
			string cmdStr = "update [Lookup - Scaffold] set [Cost] = " + lookupscaffoldIn.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", [Height] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Height) + "' , [Location] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Location) + "' , [ScaffoldCode] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.ScaffoldCode) + "' , [Type] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Type) + "' , [Unit] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.Unit) + "'  where [ScaffoldCode] = '" + SqlHelpers.SafeSqlLiteral(lookupscaffoldIn.ScaffoldCode) + "';";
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
		/// Like the select by code, this takes the code as an int and compares it unquoted.
		/// </summary>
		public void DeleteLookupScaffold(int ScaffoldCode, SQLServer server)
		{
			string cmdStr = "delete from [Lookup - Scaffold] where [ScaffoldCode] = " + ScaffoldCode.ToString() + ";";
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
