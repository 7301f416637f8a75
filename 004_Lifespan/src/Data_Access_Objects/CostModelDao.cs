/*
 * Maps rows of the [Cost Models] table to CostModel objects and back, building each SQL statement
 * as a string and running it through the SQLServer passed into every call. A read rebuilds a
 * CostModel by deserializing its DesignXml column and then copying the row's other columns over
 * it, so those columns win over any matching values stored in the XML. An insert returns the new
 * ModelCode taken from @@IDENTITY, and each database failure is rethrown as a DataAccessException
 * that carries the SQL text.
 */
using System;
using System.Data;
using System.Collections.Generic;
using Lifespan.Business_Objects;
using Lifespan.Core;
using Lifespan.Common;
using System.Xml.Serialization;

namespace Lifespan.Data_Access_Objects
{
	public class CostModelDao
	{
		#region " Constructors "
		
		public CostModelDao(){}
		
		#endregion
		
		#region " Helper Methods "
		
		public CostModel DataRowToCostModel(DataRow myRow)
		{
			string xmldata = ConvertAdapter.ToString(myRow["DesignXml"]);
			// The XML must start at its root element. When the first character is not '<', exactly
			// one character is dropped, so "#<root/>" becomes "<root/>", while two stray
			// characters would still reach the deserializer. An empty string also fails this
			// check, and Substring(1) then throws.
			if (!xmldata.StartsWith("<"))
			{
			    xmldata = xmldata.Substring(1);
			}
			CostModel myCostModel = Utilities.DeserializeObject<CostModel>(xmldata);
			// These assignments run after deserialization, so the table columns overwrite any
			// code, names or dates that the XML carried for the same properties.
			myCostModel.ModelCode = ConvertAdapter.ToInt32(myRow["ModelCode"]);
			myCostModel.ModelName = ConvertAdapter.ToString(myRow["ModelName"]);
			myCostModel.PreparedFor = ConvertAdapter.ToString(myRow["PreparedFor"]);
			myCostModel.PreparedBy = ConvertAdapter.ToString(myRow["PreparedBy"]);
			myCostModel.Purpose = ConvertAdapter.ToString(myRow["Purpose"]);
			myCostModel.DateCreated = ConvertAdapter.ToNullableDateTime(myRow["DateCreated"]);
			myCostModel.DateLastRevised = ConvertAdapter.ToNullableDateTime(myRow["DateLastRevised"]);
			return myCostModel;
		}
		
		#endregion
		
		#region " Database Accessor Methods "
		
		public List<CostModel> SelectMultipleCostModel(SQLServer server)
		{
            // Rows come back sorted by ModelName, and an empty table yields an empty list rather
            // than null.
            string csql = "select [ModelCode],[ModelName],[PreparedFor],[PreparedBy],[Purpose],[DateCreated],[DateLastRevised],[DesignXml] from [Cost Models] order by [ModelName];";
			try
			{
				DataTable fetchedData = server.GetDataTable(csql);
				List<CostModel> data = new List<CostModel>();
				for(int i=0;i < fetchedData.Rows.Count;i++)
				{
					data.Add(DataRowToCostModel(fetchedData.Rows[i]));
				}
				return data;
			}
			catch(Exception ex)
			{
				// The SQL text travels with the original exception, including any failure raised
				// while deserializing a row.
				throw new DataAccessException(csql, ex);
			}
		}
	
		public CostModel SelectCostModel(int ModelCode, SQLServer server)
		{
			string csql = "select [ModelCode],[ModelName],[PreparedFor],[PreparedBy],[Purpose],[DateCreated],[DateLastRevised],[DesignXml] from [Cost Models]" + " where [ModelCode] = " + ModelCode + ";";
			try
			{
				DataRow myRow = server.GetDataRow(csql);
				// A ModelCode with no matching row gives null instead of an exception.
				if(myRow == null)
				{
					return null;
				}
				else
				{
					return DataRowToCostModel(myRow);
				}
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
	
		public int CreateCostModel(CostModel costmodelIn, SQLServer server)
		{
            // The insert and SELECT @@IDENTITY go as one batch, so the scalar result is the key
            // just generated. costmodelIn.ModelCode is neither read nor set here, so the caller
            // must keep the returned value. The date helpers are placed without quotes, so they
            // must supply a complete SQL literal themselves.
            string csql = "insert into [Cost Models] ([ModelName],[PreparedFor],[PreparedBy],[Purpose],[DateCreated],[DateLastRevised],[DesignXml]) values ('" + SqlHelpers.SafeSqlLiteral(costmodelIn.ModelName) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(costmodelIn.PreparedFor) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(costmodelIn.PreparedBy) + "' , " + "'" + SqlHelpers.SafeSqlLiteral(costmodelIn.Purpose) + "' , " + SqlHelpers.ConvertDateSqlString(costmodelIn.DateCreated) + ", " + SqlHelpers.ConvertDateSqlString(costmodelIn.DateLastRevised) + ", " + "'" + SqlHelpers.SafeSqlLiteral(costmodelIn.DesignXml) + "' ); SELECT @@IDENTITY;";
			try
			{
				return ConvertAdapter.ToInt32(server.ExecuteScalar(csql));
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void UpdateCostModel(CostModel costmodelIn, SQLServer server)
		{
		// Every column, DateCreated included, is overwritten from costmodelIn for the row whose
		// ModelCode matches. A code with no row changes nothing.
		string csql = "update [Cost Models] set [ModelName] = '" + SqlHelpers.SafeSqlLiteral(costmodelIn.ModelName) + "' , " + "[PreparedFor] = '" + SqlHelpers.SafeSqlLiteral(costmodelIn.PreparedFor) + "' , " + "[PreparedBy] = '" + SqlHelpers.SafeSqlLiteral(costmodelIn.PreparedBy) + "' , " + "[Purpose] = '" + SqlHelpers.SafeSqlLiteral(costmodelIn.Purpose) + "' , " + "[DateCreated] = " + SqlHelpers.ConvertDateSqlString(costmodelIn.DateCreated) + ", " + "[DateLastRevised] = " + SqlHelpers.ConvertDateSqlString(costmodelIn.DateLastRevised) + ", " + "[DesignXml] = '" + SqlHelpers.SafeSqlLiteral(costmodelIn.DesignXml) + "' " + " where [ModelCode] = " + costmodelIn.ModelCode + ";";
			try
			{
				server.Execute(csql);
			}
			catch(Exception ex)
			{
				throw new DataAccessException(csql, ex);
			}
		}
		
		public void DeleteCostModel(int ModelCode, SQLServer server)
		{
			// Removes the single [Cost Models] row with this code, and a code that matches no row
			// removes nothing.
			string csql = "delete from [Cost Models] where [ModelCode] = " + ModelCode + ";";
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
