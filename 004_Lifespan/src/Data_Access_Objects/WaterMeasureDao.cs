/*
 * Reads and writes [Surveys - Water - Measures] rows. Each row is mapped by
 * DataRowToLookupWaterMeasure from nine columns into a WaterMeasure. Lists are selected by
 * WaterAssessmentCode and single rows by WaterMeasureCode, which also keys update and delete;
 * create returns the new WaterMeasureCode. Every method builds its SQL by concatenation, runs it
 * on the SQLServer the caller passes in, and rethrows failures as DataAccessException with the SQL
 * text.
 */
using Lifespan.Common;
using System;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using System.Data;

namespace Lifespan.Data_Access_Objects
{
	public class WaterMeasureDao
	{
		public WaterMeasureDao()
		{
		}
		
		/// <summary>
		/// Reads all nine columns by name, so any query feeding this method must select each of
		/// them, or the DataRow indexer throws on the missing name. Both select methods here select
		/// the same nine columns. Null handling of each value is left to ConvertAdapter.
		/// </summary>
		public Lifespan.Transfer_Objects.WaterMeasure DataRowToLookupWaterMeasure(DataRow MyRow)
		{
			Lifespan.Transfer_Objects.WaterMeasure WaterMeasure = new Lifespan.Transfer_Objects.WaterMeasure();
	
			WaterMeasure.WaterMeasureCode = ConvertAdapter.ToInt32(MyRow["WaterMeasureCode"]);
			WaterMeasure.WaterAssessmentCode = ConvertAdapter.ToInt32(MyRow["WaterAssessmentCode"]);
			WaterMeasure.DescriptionGroup = ConvertAdapter.ToString(MyRow["DescriptionGroup"]);
			WaterMeasure.Description = ConvertAdapter.ToString(MyRow["Description"]);
			WaterMeasure.Priority = ConvertAdapter.ToString(MyRow["Priority"]);
			WaterMeasure.Action = ConvertAdapter.ToString(MyRow["Action"]);
			WaterMeasure.Quantity = ConvertAdapter.ToInt32(MyRow["Quantity"]);
			WaterMeasure.Cost = ConvertAdapter.ToDecimal(MyRow["Cost"]);
			WaterMeasure.Location = ConvertAdapter.ToString(MyRow["Location"]);
			return WaterMeasure;
		}

		/// <summary>
		/// Returns the measures of one assessment with no ordering; a table with no rows gives an
		/// empty list.
		/// </summary>
		public List<Lifespan.Transfer_Objects.WaterMeasure> SelectMultipleWaterMeasure(int WaterAssessmentCode, SQLServer server) 
		{
			List<Lifespan.Transfer_Objects.WaterMeasure> myObjects = new List<Lifespan.Transfer_Objects.WaterMeasure>();
			string sql = "select [WaterMeasureCode],[WaterAssessmentCode],[DescriptionGroup],[Description],[Priority],[Action],[Quantity],[Cost],[Location] from [Surveys - Water - Measures] where [WaterAssessmentCode] = " + WaterAssessmentCode + ";";

			try
			{
				System.Data.DataTable data = server.GetDataTable(sql);
				for (int i=0; i < data.Rows.Count; i++)
				{
					DataRow row = data.Rows[i];
					myObjects.Add(DataRowToLookupWaterMeasure(row));

				}
				return myObjects;
			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public Lifespan.Transfer_Objects.WaterMeasure SelectWaterMeasure(int WaterMeasureCode, SQLServer server) 
		{
			string sql = "select [WaterMeasureCode],[WaterAssessmentCode],[DescriptionGroup],[Description],[Priority],[Action],[Quantity],[Cost],[Location] from [Surveys - Water - Measures] where [WaterMeasureCode] = " + WaterMeasureCode + ";";

			try
			{
				DataRow row = server.GetDataRow(sql);
				// When no measure has this code, GetDataRow's null result is returned as null.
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

		public int CreateWaterMeasure(Lifespan.Transfer_Objects.WaterMeasure WaterMeasure, SQLServer server) 
		{
			// Cost is appended with invariant-culture formatting, so its decimal separator is always
			// a dot for the SQL to parse. @@IDENTITY returns the last identity made in the session,
			// which can be one a trigger created.
			string sql = "insert into [Surveys - Water - Measures] ([WaterAssessmentCode],[DescriptionGroup],[Description],[Priority],[Action],[Quantity],[Cost],[Location]) values (" + WaterMeasure.WaterAssessmentCode + ", '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.DescriptionGroup) + "' , '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Description) + "' , '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Priority) + "' , '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Action) + "' , " + WaterMeasure.Quantity + ", " + WaterMeasure.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Location) + "'  ); SELECT @@IDENTITY;";

			try
			{
				// The scalar from the final SELECT @@IDENTITY is converted by
				// ConvertAdapter.ToInt32 into the code that is returned.
				return ConvertAdapter.ToInt32(server.ExecuteScalar(sql));

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void UpdateWaterMeasure(Lifespan.Transfer_Objects.WaterMeasure WaterMeasure, SQLServer server) 
		{
			// Overwrites every column except the key, including WaterAssessmentCode, so an update
			// can move a measure to another assessment. Cost uses the same invariant formatting as
			// in CreateWaterMeasure. A WaterMeasureCode that matches nothing changes no row.
			string sql = "update [Surveys - Water - Measures] set [WaterAssessmentCode] = " + WaterMeasure.WaterAssessmentCode + ", [DescriptionGroup] = '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.DescriptionGroup) + "' , [Description] = '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Description) + "' , [Priority] = '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Priority) + "' , [Action] = '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Action) + "' , [Quantity] = " + WaterMeasure.Quantity + ", [Cost] = " + WaterMeasure.Cost.ToString(System.Globalization.CultureInfo.InvariantCulture) + ", [Location] = '" + SqlHelpers.SafeSqlLiteral(WaterMeasure.Location) + "'  where [WaterMeasureCode] = " + WaterMeasure.WaterMeasureCode + ";";

			try
			{
				server.Execute(sql);

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

		public void DeleteWaterMeasure(int WaterMeasureCode, SQLServer server) 
		{
			string sql = "delete from [Surveys - Water - Measures] where [WaterMeasureCode] = " + WaterMeasureCode + ";";

			try
			{
				server.Execute(sql);

			}
			catch (System.Exception ex)
			{
				throw new Lifespan.Common.DataAccessException(sql, ex);
			}
		}

	}
}
