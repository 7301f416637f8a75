/*
 * Reads and writes rows of [Surveys - Maintenance - Cyclical Data], the dated entries that hang
 * off a row of [Surveys - Maintenance - Header] through MaintenanceHeaderCode. The list queries
 * join to the header table so they can filter by header fields such as the maintenance group or
 * rates item, and each of them passes its rows through DataRowToCyclicalData. Writes build literal
 * SQL with SqlHelpers for text, bits and dates, the insert returns the new CyclicalDataCode, and
 * each failure is rethrown as a DataAccessException holding the SQL.
 */
using System;
using System.Data;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	public class CyclicalDataDao
	{
		#region " Constructors "
		
		public CyclicalDataDao(){}
		
		#endregion
		
		#region " Helper Methods "
		
		public CyclicalData DataRowToCyclicalData(DataRow dataRow)
		{
			// Each of the eleven columns is read by name, so every query that feeds this method
			// must return all of them, because a missing column makes the DataRow indexer throw
			// ArgumentException. Table-qualified columns in the joined queries still arrive under
			// their bare names, such as PropertyCode.
			CyclicalData myCyclicalData = new CyclicalData();
			myCyclicalData.CyclicalDataCode = ConvertAdapter.ToInt32(dataRow["CyclicalDataCode"]);
			myCyclicalData.MaintenanceHeaderCode = ConvertAdapter.ToInt32(dataRow["MaintenanceHeaderCode"]);
			myCyclicalData.PropertyCode = ConvertAdapter.ToInt32(dataRow["PropertyCode"]);
			myCyclicalData.Cost = ConvertAdapter.ToDouble(dataRow["Cost"]);
			myCyclicalData.IsCostOverridden = ConvertAdapter.ToBoolean(dataRow["IsCostOverridden"]);
			myCyclicalData.ScheduledDate = ConvertAdapter.ToNullableDateTime(dataRow["ScheduledDate"]);
			myCyclicalData.IsCompleted = ConvertAdapter.ToBoolean(dataRow["IsCompleted"]);
			myCyclicalData.CompletedDate = ConvertAdapter.ToNullableDateTime(dataRow["CompletedDate"]);
			myCyclicalData.ContractorID = ConvertAdapter.ToInt32(dataRow["ContractorID"]);
			myCyclicalData.AttachedDocument = ConvertAdapter.ToString(dataRow["AttachedDocument"]);
			myCyclicalData.AttachedPhotograph = ConvertAdapter.ToString(dataRow["AttachedPhotograph"]);
			return myCyclicalData;
		}
		
		#endregion
		
		#region " Database Accessor Methods "
		
		
		public List<CyclicalData> SelectMultipleCyclicalDataMaintenanceGroup(int MaintenanceGroupCode, int PropertyCode, SQLServer server)
		{
			// Returns only open entries (IsCompleted = 0) whose header belongs to the given
			// maintenance group and whose own PropertyCode matches. MaintenanceHeaderCode and
			// PropertyCode are qualified because both joined tables have those columns, and the
			// bare names would be ambiguous. There is no ORDER BY, so row order is whatever the
			// server returns.
			string csql = "select" + "\r\n" + "[CyclicalDataCode], " + "\r\n" + "[Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode], " + "\r\n" + "[Surveys - Maintenance - Cyclical Data].[PropertyCode], " + "\r\n" + "[Cost], " + "\r\n" + "[IsCostOverridden], " + "\r\n" + "[ScheduledDate], " + "\r\n" + "[IsCompleted], " + "\r\n" + "[CompletedDate], " + "\r\n" + "[ContractorID], " + "\r\n" + "[AttachedDocument], " + "\r\n" + "[AttachedPhotograph]  " + "\r\n" + "from [Surveys - Maintenance - Cyclical Data] inner join [Surveys - Maintenance - Header] " + "\r\n" + "on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]" + "\r\n" + "where [IsCompleted] = 0" + "\r\n" + "AND [Surveys - Maintenance - Header].[MaintenanceGroupCode] = " + MaintenanceGroupCode + " AND [Surveys - Maintenance - Cyclical Data].[PropertyCode] = " + PropertyCode + "";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CyclicalData> data = new List<CyclicalData>();
				// The loop adds nothing when no rows match, so the caller gets an empty list
				// rather than null.
				for(int i=0;i < fetchedData.Rows.Count;i++)
				{
					data.Add(DataRowToCyclicalData(fetchedData.Rows[i]));
				}
				return data;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public List<CyclicalData> SelectMultipleCyclicalData(int RatesItemCode , int PropertyCode, SQLServer server)
		{
			// Unlike the group query, this one tests PropertyCode on the header rather than on the
			// cyclical row. It also keeps completed entries as well as open ones.
			string csql = "select [CyclicalDataCode],[Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode],[Surveys - Maintenance - Cyclical Data].[PropertyCode],[Cost],[IsCostOverridden],[ScheduledDate],[IsCompleted],[CompletedDate],[ContractorID],[AttachedDocument],[AttachedPhotograph]" + " from [Surveys - Maintenance - Cyclical Data] inner join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]" + " where [Surveys - Maintenance - Header].[RatesItemCode] = " + RatesItemCode + "AND [Surveys - Maintenance - Header].[PropertyCode] = " + PropertyCode + ";";
			
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CyclicalData> data = new List<CyclicalData>();
				for(int i=0;i < fetchedData.Rows.Count;i++)
				{
					data.Add(DataRowToCyclicalData(fetchedData.Rows[i]));
				}
				return data;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public List<CyclicalData> SelectMultipleCyclicalData(int MaintenanceHeaderCode, SQLServer server)
		{
			// Lists every entry under one header, completed or not. Because of the inner join, a
			// header code with no header row yields an empty list.
			string csql = "select [CyclicalDataCode],[Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode],[Surveys - Maintenance - Cyclical Data].[PropertyCode],[Cost],[IsCostOverridden],[ScheduledDate],[IsCompleted],[CompletedDate],[ContractorID],[AttachedDocument],[AttachedPhotograph]" + " from [Surveys - Maintenance - Cyclical Data] inner join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]" + " where [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = " + MaintenanceHeaderCode + ";";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CyclicalData> data = new List<CyclicalData>();
				for(int i=0;i < fetchedData.Rows.Count;i++)
				{
					data.Add(DataRowToCyclicalData(fetchedData.Rows[i]));
				}
				return data;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
	
		public CyclicalData SelectCyclicalData(int CyclicalDataCode, SQLServer server)
		{
			// Reads this table alone, so the column names need no table prefix.
			string csql = "select [CyclicalDataCode],[MaintenanceHeaderCode],[PropertyCode],[Cost],[IsCostOverridden],[ScheduledDate],[IsCompleted],[CompletedDate],[ContractorID],[AttachedDocument],[AttachedPhotograph]" + " from [Surveys - Maintenance - Cyclical Data]" + " where [CyclicalDataCode] = " + CyclicalDataCode + ";";
			try
			{
				DataRow myRow = server.GetDataRow(csql);
				// An unknown CyclicalDataCode gives null rather than an exception.
				if(myRow == null)
				{
					return null;
				}
				else
				{
					return DataRowToCyclicalData(myRow);
				}
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		/// <summary>
		/// Returns the new row's key, selected with @@IDENTITY after the insert.
		/// </summary>
		public int CreateCyclicalData(CyclicalData cyclicaldataIn, SQLServer server)
		{
		// Cost is written under the invariant culture, so a decimal comma never reaches the SQL.
		string csql = "insert into [Surveys - Maintenance - Cyclical Data] ([MaintenanceHeaderCode],[PropertyCode],[Cost],[IsCostOverridden],[ScheduledDate],[IsCompleted],[CompletedDate],[ContractorID],[AttachedDocument],[AttachedPhotograph]) values (" + cyclicaldataIn.MaintenanceHeaderCode + ", " + cyclicaldataIn.PropertyCode + ", " + cyclicaldataIn.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", " + SqlHelpers.ConvertBooleanToBit(cyclicaldataIn.IsCostOverridden) + ", " + SqlHelpers.ConvertDateSqlString(cyclicaldataIn.ScheduledDate) + ", " + SqlHelpers.ConvertBooleanToBit(cyclicaldataIn.IsCompleted) + ", " + SqlHelpers.ConvertDateSqlString(cyclicaldataIn.CompletedDate) + ", " + cyclicaldataIn.ContractorID + ", '" + SqlHelpers.SafeSqlLiteral(cyclicaldataIn.AttachedDocument) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(cyclicaldataIn.AttachedPhotograph) + "' ); SELECT @@IDENTITY;";
			try
			{
				// This uses System.Convert.ToInt32 rather than ConvertAdapter. A null scalar
				// becomes 0, and DBNull throws InvalidCastException, which the catch below wraps.
				return System.Convert.ToInt32(server.ExecuteScalar(csql));
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void UpdateCyclicalData(CyclicalData cyclicaldataIn, SQLServer server)
		{
		// Overwrites every column, including MaintenanceHeaderCode and PropertyCode, for the row
		// with the given CyclicalDataCode, so an update can move an entry to another header.
		// Booleans go in as unquoted bits from ConvertBooleanToBit, and Cost uses the same
		// invariant-culture formatting as the insert.
		string csql = "update [Surveys - Maintenance - Cyclical Data] set [MaintenanceHeaderCode] = " + cyclicaldataIn.MaintenanceHeaderCode + ", " + "[PropertyCode] = " + cyclicaldataIn.PropertyCode + ", " + "[Cost] = " + cyclicaldataIn.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", " + "[IsCostOverridden] = " + SqlHelpers.ConvertBooleanToBit(cyclicaldataIn.IsCostOverridden) + ", " + "[ScheduledDate] = " + SqlHelpers.ConvertDateSqlString(cyclicaldataIn.ScheduledDate) + ", " + "[IsCompleted] = " + SqlHelpers.ConvertBooleanToBit(cyclicaldataIn.IsCompleted) + ", " + "[CompletedDate] = " + SqlHelpers.ConvertDateSqlString(cyclicaldataIn.CompletedDate) + ", " + "[ContractorID] = " + cyclicaldataIn.ContractorID + ", " + "[AttachedDocument] = '" + SqlHelpers.SafeSqlLiteral(cyclicaldataIn.AttachedDocument) + "' , " + "[AttachedPhotograph] = '" + SqlHelpers.SafeSqlLiteral(cyclicaldataIn.AttachedPhotograph) + "' " + " where [CyclicalDataCode] = " + cyclicaldataIn.CyclicalDataCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void DeleteCyclicalData(int CyclicalDataCode, SQLServer server)
		{
			// Deletes exactly one entry by its own key, and a code with no row removes nothing.
			string csql = "delete from [Surveys - Maintenance - Cyclical Data] where [CyclicalDataCode] = " + CyclicalDataCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void DeleteMultipleCyclicalData(int MaintenanceHeaderCode, SQLServer server)
		{
			// Clears every entry under one header in a single statement, and a header with no
			// entries matches no rows.
			string csql = "delete from [Surveys - Maintenance - Cyclical Data] where [MaintenanceHeaderCode] = " + MaintenanceHeaderCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		#endregion
	}
	
}
