/*
 * Reads and writes rows of the [Lookup - Water Measures] table, turning each row's five columns
 * into a LookupWaterMeasure transfer object and back. Every method builds its SQL text by
 * concatenation: text values go through SqlHelpers.SafeSqlLiteral, the decimal UnitCost uses
 * invariant-culture formatting, and integers are appended directly. The finished SQL runs on the
 * SQLServer the caller passes in, through GetDataTable, GetDataRow, ExecuteScalar or Execute. The
 * class holds no state, so the caller owns the server object and decides the order of calls.
 * Failures are rethrown as DataAccessException carrying the SQL text, except in the group-filtered
 * SelectMultipleLookupWaterMeasure overload, which rethrows the caught exception itself.
 */
using Lifespan.Common;
using System;
using Lifespan.Transfer_Objects;
using System.Collections.Generic;
using System.Data;

namespace Lifespan.Data_Access_Objects
{
	
	public class LookupWaterMeasureDao
	{
		public LookupWaterMeasureDao()
		{
		}
		
		/// <summary>
		/// Reads the five columns by name, so the row must contain all of them; every query in this
		/// class selects exactly these columns. How a null or DBNull value is converted is left to
		/// ConvertAdapter.
		/// </summary>
		public Lifespan.Transfer_Objects.LookupWaterMeasure DataRowToLookupWaterMeasure(DataRow MyRow)
		{
			Lifespan.Transfer_Objects.LookupWaterMeasure LookupWaterMeasure = new Lifespan.Transfer_Objects.LookupWaterMeasure();
	
			LookupWaterMeasure.WaterDescriptionCode = ConvertAdapter.ToInt32(MyRow["WaterDescriptionCode"]);
			LookupWaterMeasure.GroupDescription = ConvertAdapter.ToString(MyRow["GroupDescription"]);
			LookupWaterMeasure.Description = ConvertAdapter.ToString(MyRow["Description"]);
			LookupWaterMeasure.UnitCost = ConvertAdapter.ToDecimal(MyRow["UnitCost"]);
			LookupWaterMeasure.DefaultPriority = ConvertAdapter.ToString(MyRow["DefaultPriority"]);
			return LookupWaterMeasure;
		}

		/// <summary>
		/// Filters by group like the SelectMultipleLookupWaterMeasure overload that takes a group,
		/// but maps each row inline. The same column mapping is also written in
		/// DataRowToLookupWaterMeasure and in the unfiltered overload, so adding or renaming a
		/// column means editing all three places. No order by is given, so rows come back in
		/// whatever order the server returns.
		/// </summary>
		public List<Lifespan.Transfer_Objects.LookupWaterMeasure> SelectMultipleLookupWaterMeasureByGroupDescription(string GroupDescription, SQLServer server) 
		{
			List<Lifespan.Transfer_Objects.LookupWaterMeasure> myObjects = new List<Lifespan.Transfer_Objects.LookupWaterMeasure>();
			// The group value is placed inside single quotes in the SQL, so it passes through
			// SafeSqlLiteral before it is concatenated.
			string sql = "select [WaterDescriptionCode],[GroupDescription],[Description],[UnitCost],[DefaultPriority] from [Lookup - Water Measures]Where [GroupDescription] = '" + SqlHelpers.SafeSqlLiteral(GroupDescription) + "';";

			try
			{
				System.Data.DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
					Transfer_Objects.LookupWaterMeasure myObject = new Lifespan.Transfer_Objects.LookupWaterMeasure();
					DataRow row = data.Rows[i];
					myObject.GroupDescription = ConvertAdapter.ToString(row["GroupDescription"]);
					myObject.Description = ConvertAdapter.ToString(row["Description"]);
					myObject.WaterDescriptionCode = ConvertAdapter.ToInt32(row["WaterDescriptionCode"]);
					myObject.UnitCost = ConvertAdapter.ToDecimal(row["UnitCost"]);
					myObject.DefaultPriority = ConvertAdapter.ToString(row["DefaultPriority"]);
					myObjects.Add(myObject);
				}
				return myObjects;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

        public List<Lifespan.Transfer_Objects.LookupWaterMeasure> SelectMultipleLookupWaterMeasure(string GroupDescription, SQLServer server)
        {
            string sql;
            List<Lifespan.Transfer_Objects.LookupWaterMeasure> myObjects = new List<Lifespan.Transfer_Objects.LookupWaterMeasure>();



            // Same filter and columns as the ByGroupDescription method, but each row is mapped
            // through DataRowToLookupWaterMeasure.
            sql = "select [WaterDescriptionCode], [GroupDescription], [Description], [UnitCost], [DefaultPriority] from [Lookup - Water Measures] where [GroupDescription] = '" + SqlHelpers.SafeSqlLiteral(GroupDescription) + "' ";


            try
            {
                System.Data.DataTable data = server.GetDataTable(sql);

                // A null table gives a null result, not an empty list, so callers of this overload
                // must handle both cases; a table with no rows gives an empty list.
                if (data == null)
                {
                    return null;
                }
                for (int i = 0; i < data.Rows.Count; i++)
                {
                    DataRow row = data.Rows[i];
                    myObjects.Add(DataRowToLookupWaterMeasure(row));

                }
                return myObjects;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }
        
		public List<Lifespan.Transfer_Objects.LookupWaterMeasure> SelectMultipleLookupWaterMeasure(SQLServer server) 
		{
			List<Lifespan.Transfer_Objects.LookupWaterMeasure> myObjects = new List<Lifespan.Transfer_Objects.LookupWaterMeasure>();
			// Returns every row sorted by group and then by description, so all rows of one group
			// are adjacent and alphabetical within it.
			string sql = "select [WaterDescriptionCode],[GroupDescription],[Description],[UnitCost],[DefaultPriority] from [Lookup - Water Measures] order by [GroupDescription],[Description] asc";

			try
			{
				System.Data.DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
					Transfer_Objects.LookupWaterMeasure myObject = new Lifespan.Transfer_Objects.LookupWaterMeasure();
					DataRow row = data.Rows[i];
					myObject.GroupDescription = ConvertAdapter.ToString(row["GroupDescription"]);
					myObject.Description = ConvertAdapter.ToString(row["Description"]);
					myObject.WaterDescriptionCode = ConvertAdapter.ToInt32(row["WaterDescriptionCode"]);
					myObject.UnitCost = ConvertAdapter.ToDecimal(row["UnitCost"]);
					myObject.DefaultPriority = ConvertAdapter.ToString(row["DefaultPriority"]);
					myObjects.Add(myObject);
				}
				return myObjects;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}
		
		public Lifespan.Transfer_Objects.LookupWaterMeasure SelectLookupWaterMeasure(int WaterDescriptionCode, SQLServer server) 
		{
		    // The integer key is appended without quotes. When no row matches, GetDataRow's null
		    // result is passed back to the caller as null rather than raised as an error.
		    string sql = "select [WaterDescriptionCode],[GroupDescription],[Description],[UnitCost],[DefaultPriority] from [Lookup - Water Measures] where [WaterDescriptionCode] = " + WaterDescriptionCode + "order by [GroupDescription],[Description] asc ;";

			try
			{
				System.Data.DataRow row = server.GetDataRow(sql);
				if (row == null)
				{
					return null;
				}
				return DataRowToLookupWaterMeasure(row);

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		/// <summary>
		/// Returns the new WaterDescriptionCode; UnitCost is appended with invariant-culture
		/// formatting.
		/// </summary>
		public int CreateLookupWaterMeasure(Lifespan.Transfer_Objects.LookupWaterMeasure LookupWaterMeasure, SQLServer server) 
		{
			// The batch inserts the four non-key columns and then selects @@IDENTITY in the same
			// statement text, so the value of that final select is what gets converted and
			// returned.
			string sql = "insert into [Lookup - Water Measures] ([GroupDescription],[Description],[UnitCost],[DefaultPriority]) values ('" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.GroupDescription) + "' , '" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.Description) + "' , " + LookupWaterMeasure.UnitCost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", '" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.DefaultPriority) + "' ); SELECT @@IDENTITY;";

			try
			{
				return ConvertAdapter.ToInt32(server.ExecuteScalar(sql));
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void UpdateLookupWaterMeasure(Lifespan.Transfer_Objects.LookupWaterMeasure LookupWaterMeasure, SQLServer server) 
		{
			// Overwrites every column except the key, matched on WaterDescriptionCode; a code that
			// matches nothing changes no row. Invariant formatting writes a UnitCost of 1234.5 as
			// 1234.5, never as 1234,5, which the SQL would read as two separate values.
			string sql = "update [Lookup - Water Measures] set [GroupDescription] = '" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.GroupDescription) + "' , [Description] = '" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.Description) + "' , [UnitCost] = " + LookupWaterMeasure.UnitCost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", [DefaultPriority] = '" + SqlHelpers.SafeSqlLiteral(LookupWaterMeasure.DefaultPriority) + "'  where [WaterDescriptionCode] = " + LookupWaterMeasure.WaterDescriptionCode + ";";

			try
			{
				server.Execute(sql);

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void DeleteLookupWaterMeasure(int WaterDescriptionCode, SQLServer server) 
		{
			string sql = "delete from [Lookup - Water Measures] where [WaterDescriptionCode] = " + WaterDescriptionCode + ";";

			try
			{
				server.Execute(sql);
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}
        
        public List<string> SelectGroupDescriptions(SQLServer server)
        {
            
			List<string> myGroups = new List<string>();
			// Distinct makes each group appear once. No order by is given, so the list order is
			// whatever the server returns.
			string sql = "select Distinct [GroupDescription] from [Lookup - Water Measures];";

			try
			{
				System.Data.DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
                    Transfer_Objects.LookupWaterMeasure myObject = new Lifespan.Transfer_Objects.LookupWaterMeasure();
                    DataRow row = data.Rows[i];
                    myObject.GroupDescription = ConvertAdapter.ToString(row["GroupDescription"]);
                    myGroups.Add(myObject.GroupDescription);
				}
				return myGroups;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
        }

	}
}
