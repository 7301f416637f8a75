using System;
using System.Collections.Generic;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Contains methods that access the dbo.[Lookup - Contractors] table
	/// </summary>
	public class LookupContractorDao
	{
		public LookupContractorDao() { }

		public Lifespan.Transfer_Objects.LookupContractor DataRowToLookupContractor(System.Data.DataRow myRow)
		{
			// Create a new Transfer object and assign it the appropriate values from the DataRow
			return new Lifespan.Transfer_Objects.LookupContractor { ContractorID = Common.ConvertAdapter.ToInt32(myRow["ContractorID"]), ContractorName = Common.ConvertAdapter.ToString(myRow["ContractorName"]) };
		}

		public List<Lifespan.Transfer_Objects.LookupContractor> SelectMultipleLookupContractor(Common.SQLServer server)
		{
			string sql = "select [ContractorID],[ContractorName] from [Lookup - Contractors] order by [ContractorName];";
			try
			{
				//gets the results of the sql command from the server
				System.Data.DataTable myResults = server.GetDataTable(sql);

				//create list to store records
				List<Lifespan.Transfer_Objects.LookupContractor> mylist = new List<Lifespan.Transfer_Objects.LookupContractor>();

				//cycle through the datatable that has been retrieved from the server
				for (int i = 0; i < myResults.Rows.Count; i++)
					mylist.Add(DataRowToLookupContractor(myResults.Rows[i]));

				//returns the list of lookupcontractor transfer objects
				return mylist;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

		public Lifespan.Transfer_Objects.LookupContractor SelectLookupContractor(int ContractorID, Common.SQLServer server)
		{
			string sql = "select [ContractorID],[ContractorName] from [Lookup - Contractors] where [ContractorID] = " + ContractorID + ";";
			try
			{
				//gets the datarow from the sql server
				System.Data.DataRow myResults = server.GetDataRow(sql);

				//There was no matching records
				if (myResults == null)
					return null;

				//builds a LookupContractor transfer object with values from the datarow
				return DataRowToLookupContractor(myResults);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

		public int CreateLookupContractor(Lifespan.Transfer_Objects.LookupContractor lookupcontractorIn, Common.SQLServer server)
		{
			string sql = "insert into [Lookup - Contractors] ([ContractorName]) values ('" + SqlHelpers.SafeSqlLiteral(lookupcontractorIn.ContractorName) + "' ); select @@IDENTITY;";
			try
			{
				//runs the creation query in the LookupContractor table and retrieves the PK
				return Convert.ToInt32(server.ExecuteScalar(sql));
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

		public void UpdateLookupContractor(Lifespan.Transfer_Objects.LookupContractor lookupcontractorIn, Common.SQLServer server)
		{
			string sql = "update [Lookup - Contractors] set [ContractorName] = '" + SqlHelpers.SafeSqlLiteral(lookupcontractorIn.ContractorName) + "' " +
							" where [ContractorID] = " + lookupcontractorIn.ContractorID + ";";
			try
			{
				//update the database within the dbo.LookupContractor table with the new values
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

		public void DeleteLookupContractor(int ContractorID, Common.SQLServer server)
		{
			string sql = "delete from [Lookup - Contractors] where [ContractorID] = " + ContractorID + ";";
			try
			{
				//deletes the record from the lookupcontractor table that matches the primary key given
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}
	}
}
