/*
 * Reads and writes rows of the [Lookup - Maintenance Groups] table as Maintenance_Group objects.
 * Each operation has two overloads. The adapter overload gets a server object from
 * Lifespan.Core.Utilities.CreateSqlServer() and forwards to the full overload, which takes a
 * SQLServer from the caller, so several calls can share one server. The full overloads build one
 * SQL string from the arguments, run it through GetDataTable, GetDataRow or Execute, and map
 * columns back through ConvertAdapter. Any exception they catch is rethrown as a
 * DataAccessException that carries the SQL text.
 */
using System;
using System.Data;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	public class MaintenanceGroupDao
	{
		public MaintenanceGroupDao()
		{}

		#region Adapter Method
		/// <summary>
		/// Returns every group under one rates group, in the order GetDataTable returns the rows; a
		/// code with no matches gives an empty ArrayList, not null.
		/// </summary>
		public System.Collections.ArrayList SelectMultipleMaintenanceGroup(int RatesGroupCode)
		{
			return SelectMultipleMaintenanceGroup(RatesGroupCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public Lifespan.Transfer_Objects.Maintenance_Group SelectMaintenanceGroup(int MaintenanceGroupCode)
		{
			return SelectMaintenanceGroup(MaintenanceGroupCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public Lifespan.Transfer_Objects.Maintenance_Group SelectMaintenanceGroup(int RatesGroupCode,string MaintenanceGroup)
		{
			return SelectMaintenanceGroup(RatesGroupCode,MaintenanceGroup, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void CreateMaintenanceGroup(Lifespan.Transfer_Objects.Maintenance_Group maintenancegroupIn)
		{
			CreateMaintenanceGroup(maintenancegroupIn, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void UpdateMaintenanceGroup(Lifespan.Transfer_Objects.Maintenance_Group maintenancegroupIn)
		{
			UpdateMaintenanceGroup(maintenancegroupIn, Lifespan.Core.Utilities.CreateSqlServer());
		}
		public void DeleteMaintenanceGroup(int MaintenanceGroupCode)
		{
			DeleteMaintenanceGroup(MaintenanceGroupCode, Lifespan.Core.Utilities.CreateSqlServer());
		}
		
		/// <summary>
		/// Does the same column-to-property mapping that the select methods below write inline, so
		/// adding a column means changing it here and in each of them.
		/// </summary>
		public Lifespan.Transfer_Objects.Maintenance_Group DataRowToMaintenanceGroup(DataRow myRow)
		{
			return new Lifespan.Transfer_Objects.Maintenance_Group() { MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]),
														   MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]) };
		}
		#endregion

		#region Full Method
		public System.Collections.ArrayList SelectMultipleMaintenanceGroup(int RatesGroupCode,SQLServer server)
		{
			System.Collections.ArrayList objList = new System.Collections.ArrayList();
			// The integer is joined straight into the text: RatesGroupCode 7 gives "... where
			// [RatesGroupCode] = 7;".
			string sqlExec = "select [MaintenanceGroup],[MaintenanceGroupCode],[RatesGroupCode] from [Lookup - Maintenance Groups] where [RatesGroupCode] = " + RatesGroupCode + ";";
			try
			{
				DataTable table = server.GetDataTable(sqlExec);
				// One new Maintenance_Group is built per row and appended, so the list length
				// equals table.Rows.Count.
				for (int i = 0; i < table.Rows.Count; i++)
				{
					DataRow myRow = table.Rows[i];
					Lifespan.Transfer_Objects.Maintenance_Group objItem = new Lifespan.Transfer_Objects.Maintenance_Group();
					objItem.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
					objItem.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
					objItem.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
					objList.Add(objItem);
				}
				return objList;
			}
			catch (Exception exDetailed)
			{
				// The failing statement text goes into the new exception together with the caught
				// one, so the caller can see exactly which SQL failed.
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public Lifespan.Transfer_Objects.Maintenance_Group SelectMaintenanceGroup(int MaintenanceGroupCode,SQLServer server)
		{
			string sqlExec = "select [MaintenanceGroup],[MaintenanceGroupCode],[RatesGroupCode] from [Lookup - Maintenance Groups] where [MaintenanceGroupCode] = " + MaintenanceGroupCode + ";";
			try
			{
				DataRow myRow =  server.GetDataRow(sqlExec);
				// A null row from GetDataRow means no group has that code, and the caller gets
				// null rather than an exception.
				if (myRow == null)
				{
					return null;
				}
				else
				{
					return new Lifespan.Transfer_Objects.Maintenance_Group() { MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]),
														   MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]) };
				}
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public Lifespan.Transfer_Objects.Maintenance_Group SelectMaintenanceGroup(int RatesGroupCode,string MaintenanceGroup,SQLServer server)
		{
			// Looks a group up by its name within one rates group. The name passes through
			// SqlHelpers.SafeSqlLiteral before it is placed between single quotes, while the
			// integer is joined as is.
			string sqlExec = "select [MaintenanceGroup],[MaintenanceGroupCode],[RatesGroupCode] from [Lookup - Maintenance Groups] where [RatesGroupCode] = " + RatesGroupCode + " and [MaintenanceGroup] = '" + SqlHelpers.SafeSqlLiteral(MaintenanceGroup) + "';";
			try
			{
				DataRow myRow =  server.GetDataRow(sqlExec);
				if (myRow == null)
				{
					return null;
				}
				else
				{
					return new Lifespan.Transfer_Objects.Maintenance_Group() { MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]),
														   MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]),
														   RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]) };
				}
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		
		public void CreateMaintenanceGroup(Lifespan.Transfer_Objects.Maintenance_Group maintenancegroupIn,SQLServer server)
		{
			// MaintenanceGroupCode is left out of the column list, so the table supplies it; any
			// code already set on maintenancegroupIn is ignored, and this method does not read the
			// new code back.
			string sqlExec = "insert into [Lookup - Maintenance Groups] ([MaintenanceGroup],[RatesGroupCode]) values ('" + SqlHelpers.SafeSqlLiteral(maintenancegroupIn.MaintenanceGroup) + "' , " + maintenancegroupIn.RatesGroupCode + ")";
			try
			{
				server.Execute(sqlExec);
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}

		public void UpdateMaintenanceGroup(Lifespan.Transfer_Objects.Maintenance_Group maintenancegroupIn,SQLServer server)
		{
			// Overwrites both the name and the rates group of the row whose MaintenanceGroupCode
			// matches; a code with no row makes the statement match nothing.
			string sqlExec = "update [Lookup - Maintenance Groups] set [MaintenanceGroup] = '" + SqlHelpers.SafeSqlLiteral(maintenancegroupIn.MaintenanceGroup) + "' , [RatesGroupCode] = " + maintenancegroupIn.RatesGroupCode + " where [MaintenanceGroupCode] = " + maintenancegroupIn.MaintenanceGroupCode + ";";
			try
			{
				server.Execute(sqlExec);
			}
			catch (Exception exDetailed)
			{
				throw new Lifespan.Common.DataAccessException(sqlExec, exDetailed);
			}
		}
		public void DeleteMaintenanceGroup(int MaintenanceGroupCode,SQLServer server)
		{
			// Removes at most the rows carrying this code; a missing code leaves the table
			// unchanged.
			string sqlExec = "delete from [Lookup - Maintenance Groups] where [MaintenanceGroupCode] = " + MaintenanceGroupCode + ";";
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
