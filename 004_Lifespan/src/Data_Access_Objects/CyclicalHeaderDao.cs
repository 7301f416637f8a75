/*
 * Treats rows of [Surveys - Maintenance - Header] as cyclical assets, where a header counts as one
 * only while its AssetID is neither null nor empty, and both select queries apply that filter. The
 * class never inserts or deletes header rows. Its create method fills in the asset fields of an
 * existing header through UpdateCyclicalHeader, and its delete method blanks those fields so the
 * row drops out of the filtered selects. Two further queries list the distinct description values
 * in use, and failures are rethrown as DataAccessException with the SQL text.
 */
using System;
using System.Data;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	public class CyclicalHeaderDao
	{
		#region " Constructors "
		
		public CyclicalHeaderDao(){}
		
		#endregion
		
		#region " Helper Methods "
		
		public CyclicalHeader DataRowToCyclicalHeader(DataRow dataRow)
		{
			CyclicalHeader myCyclicalHeader = new CyclicalHeader();
			myCyclicalHeader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(dataRow["MaintenanceHeaderCode"]);
			myCyclicalHeader.PropertyCode = ConvertAdapter.ToInt32(dataRow["PropertyCode"]);
			myCyclicalHeader.AssetID = ConvertAdapter.ToString(dataRow["AssetID"]);
			myCyclicalHeader.Description1 = ConvertAdapter.ToString(dataRow["Description1"]);
			myCyclicalHeader.Description2 = ConvertAdapter.ToString(dataRow["Description2"]);
			myCyclicalHeader.Reference = ConvertAdapter.ToString(dataRow["Reference"]);
			myCyclicalHeader.MaintenanceContractorID = ConvertAdapter.ToInt32(dataRow["MaintenanceContractorID"]);
			myCyclicalHeader.InstallationContractorID = ConvertAdapter.ToInt32(dataRow["InstallationContractorID"]);
			myCyclicalHeader.WarrantyExpiryDate = ConvertAdapter.ToNullableDateTime(dataRow["WarrantyExpiryDate"]);
			myCyclicalHeader.CyclicalStartDate = ConvertAdapter.ToNullableDateTime(dataRow["CyclicalStartDate"]);
			myCyclicalHeader.Comments = ConvertAdapter.ToString(dataRow["Comments"]);
			return myCyclicalHeader;
		}
		
		#endregion
		
		#region " Database Accessor Methods "
		
		public List<CyclicalHeader> SelectMultipleCyclicalHeader(int PropertyCode, SQLServer server)
		{
			// The inner join drops headers whose PropertyCode has no row in [Surveys -
			// Properties], and the AssetID test drops headers that are not assets. A property with
			// only plain headers therefore gives an empty list.
			string csql = "select [Surveys - Maintenance - Header].[MaintenanceHeaderCode],[Surveys - Maintenance - Header].[PropertyCode],[Surveys - Maintenance - Header].[AssetID],[Surveys - Maintenance - Header].[Description1],[Surveys - Maintenance - Header].[Description2],[Surveys - Maintenance - Header].[Reference],[Surveys - Maintenance - Header].[MaintenanceContractorID],[Surveys - Maintenance - Header].[InstallationContractorID],[Surveys - Maintenance - Header].[WarrantyExpiryDate],[Surveys - Maintenance - Header].[CyclicalStartDate],[Surveys - Maintenance - Header].[Comments]" + " from [Surveys - Maintenance - Header] inner join [Surveys - Properties] on [Surveys - Properties].[Propertycode] = [Surveys - Maintenance - Header].[PropertyCode]" + " where [Surveys - Maintenance - Header].[PropertyCode] = " + PropertyCode + " and not ([Surveys - Maintenance - Header].[AssetID] is null or [Surveys - Maintenance - Header].[AssetID] = '');";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CyclicalHeader> data = new List<CyclicalHeader>(); ;
				for(int i=0;i < fetchedData.Rows.Count;i++)
				{
					data.Add(DataRowToCyclicalHeader(fetchedData.Rows[i]));
				}
				return data;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
	
		public CyclicalHeader SelectCyclicalHeader(int MaintenanceHeaderCode, SQLServer server)
		{
			// A header that exists but has a null or blank AssetID gives null, the same result as
			// a missing code.
			string csql = "select [MaintenanceHeaderCode],[PropertyCode],[AssetID],[Description1],[Description2],[Reference],[MaintenanceContractorID],[InstallationContractorID],[WarrantyExpiryDate],[CyclicalStartDate],[Comments]" + " from [Surveys - Maintenance - Header]" + " where [MaintenanceHeaderCode] = " + MaintenanceHeaderCode + " and not ([AssetID] is null or [AssetID] = '');";
			try
			{
				DataRow myRow = server.GetDataRow(csql);
				if(myRow == null)
				{
					return null;
				}
				else
				{
					return DataRowToCyclicalHeader(myRow);
				}
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
	
		public int CreateCyclicalHeader(CyclicalHeader cyclicalheaderIn, SQLServer server)
		{
			// No row is inserted, so the header with cyclicalheaderIn.MaintenanceHeaderCode must
			// already exist. Its code is returned unchanged, and if that code has no row, nothing
			// changes but the code is still returned.
			UpdateCyclicalHeader(cyclicalheaderIn, server);
			return cyclicalheaderIn.MaintenanceHeaderCode;
		}
		
		public void UpdateCyclicalHeader(CyclicalHeader cyclicalheaderIn, SQLServer server)
		{
		// PropertyCode and MaintenanceHeaderCode are not in the SET list, so this update cannot
		// move a header to another property or change its key.
		string csql = "update [Surveys - Maintenance - Header] set [AssetID] = '" + SqlHelpers.SafeSqlLiteral(cyclicalheaderIn.AssetID) + "' , " + "[Description1] = '" + SqlHelpers.SafeSqlLiteral(cyclicalheaderIn.Description1) + "' , " + "[Description2] = '" + SqlHelpers.SafeSqlLiteral(cyclicalheaderIn.Description2) + "' , " + "[Reference] = '" + SqlHelpers.SafeSqlLiteral(cyclicalheaderIn.Reference) + "' , " + "[MaintenanceContractorID] = " + cyclicalheaderIn.MaintenanceContractorID + ", " + "[InstallationContractorID] = " + cyclicalheaderIn.InstallationContractorID + ", " + "[WarrantyExpiryDate] = " + SqlHelpers.ConvertDateSqlString(cyclicalheaderIn.WarrantyExpiryDate) + ", " + "[CyclicalStartDate] = " + SqlHelpers.ConvertDateSqlString(cyclicalheaderIn.CyclicalStartDate) + ", " + "[Comments] = '" + SqlHelpers.SafeSqlLiteral(cyclicalheaderIn.Comments) + "' " + " where [MaintenanceHeaderCode] = " + cyclicalheaderIn.MaintenanceHeaderCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void DeleteCyclicalHeader(int MaintenanceHeaderCode, SQLServer server)
		{
			// The header row itself stays, and writing a null AssetID through the normal update
			// takes it out of both selects. Members not set here, such as CyclicalStartDate, are
			// written with whatever a new CyclicalHeader holds.
			CyclicalHeader header = new CyclicalHeader();
			header.AssetID = null;
			header.Comments = null;
			header.Description1 = null;
			header.Description2 = null; 
			header.InstallationContractorID = 0;
			header.MaintenanceContractorID = 0;
			header.Reference = null;
			header.WarrantyExpiryDate = null;
			header.MaintenanceHeaderCode = MaintenanceHeaderCode;
			UpdateCyclicalHeader(header, server);
		}
		
		public string[] GetDescription1Options(SQLServer server)
		{
			// Reads every header, assets or not. A NULL Description1 comes back as DBNull, whose
			// ToString gives "", so the array can hold "" once for NULL and again for a stored
			// empty string, and SQL Server sorts the NULL first.
			string csql = "select distinct [Description1] from [Surveys - Maintenance - Header] order by [Description1]";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				string[] fetchedString = new string[fetchedData.Rows.Count];
				for(int i=0;i<fetchedData.Rows.Count;i++)
				{
					fetchedString[i] = fetchedData.Rows[i][0].ToString();
				}
				return fetchedString;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public string[] GetDescription2Options(SQLServer server)
		{
			// Works the same way as GetDescription1Options but for Description2, including how
			// NULL values turn into "".
			string csql = "select distinct [Description2] from [Surveys - Maintenance - Header] order by [Description2]";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				string[] fetchedString = new string[fetchedData.Rows.Count];
				for (int i = 0; i < fetchedData.Rows.Count; i++)
				{
					fetchedString[i] = fetchedData.Rows[i][0].ToString();
				}
				return fetchedString;
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		#endregion
	}
	
}
