/*
 * Maps rows of the [Surveys - Asbestos - Data] table to AsbestosEvent objects and back.
 * ReadDataRow is the one mapping from a DataRow, shared by Select and SelectAllUnderAssessment.
 * Each method builds a single SQL string by concatenation and runs it on the SQLServer passed in.
 * Any failure is rethrown as a DataAccessException carrying that SQL text. No connection or other
 * state is kept between calls.
 */
using System;
using System.Collections.Generic;
using System.Data;

using Lifespan;
using Lifespan.Common;

namespace Lifespan.AsbestosModule {
	#region AsbestosEventDao

	/// <summary>
	/// Implements the Data Access Object for accessing data
	/// in the "Surveys - Asbestos - Data" table.
	/// </summary>
	public class AsbestosEventDao {

		#region Methods

		public AsbestosEventDao() {}

		/// <summary>
		/// Expects all nine columns by name; a row lacking one makes the DataRow indexer throw.
		/// Turning database values, including nulls, into properties is left to ConvertAdapter.
		/// </summary>
		public AsbestosEvent ReadDataRow(DataRow row) {
			AsbestosEvent ae = new AsbestosEvent();
			ae.ActionRequired = ConvertAdapter.ToString(row["ActionRequired"]);
			ae.AsbestosDataCode = ConvertAdapter.ToInt32(row["AsbestosDataCode"]);
			ae.AsbestosHeaderCode = ConvertAdapter.ToInt32(row["AsbestosHeaderCode"]);
			ae.AsbestosSummaryCode = ConvertAdapter.ToInt32(row["AsbestosSummaryCode"]);
			ae.Comments = ConvertAdapter.ToString(row["Comments"]);
			ae.ConsultantName = ConvertAdapter.ToString(row["ConsultantName"]);
			ae.PropertyCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
			ae.ReviewDate = ConvertAdapter.ToNullableDateTime(row["ReviewDate"]);
			ae.SurveyorName = ConvertAdapter.ToString(row["SurveyorName"]);
			return ae;
		}

		/// <summary>
		/// Returns null when no row has this asbestosDataCode, otherwise the mapped record.
		/// </summary>
		public AsbestosEvent Select(Int32 asbestosDataCode, SQLServer server) {
			string sqlString = @"select 
		[ActionRequired],
		[AsbestosDataCode],
		[AsbestosHeaderCode],
		[AsbestosSummaryCode],
		[Comments],
		[ConsultantName],
		[PropertyCode],
		[ReviewDate],
		[SurveyorName] 
		from [Surveys - Asbestos - Data] 
		where [AsbestosDataCode] = " + asbestosDataCode + ";";
			try {
				DataRow row = server.GetDataRow(sqlString);
				if (row == null) return null;
				return ReadDataRow(row);
			} catch (Exception E) {
				throw new DataAccessException(sqlString, E);
			}
		}

		/// <summary>
		/// Returns every record under asbestosHeaderCode in the order the table yields them. No
		/// match gives an empty list rather than null.
		/// </summary>
		public List<AsbestosEvent> SelectAllUnderAssessment(Int32 asbestosHeaderCode, SQLServer server) {
			String sqlString = @"select 
	    [ActionRequired],
	    [AsbestosDataCode],
	    [AsbestosHeaderCode],
	    [AsbestosSummaryCode],
	    [Comments],
	    [ConsultantName],
	    [PropertyCode],
	    [ReviewDate],
	    [SurveyorName] 
	    from [Surveys - Asbestos - Data] 
	    where [AsbestosHeaderCode] = " + asbestosHeaderCode + ";";
			try {
				DataTable dt = server.GetDataTable(sqlString);
				List<AsbestosEvent> aglDetected = new List<AsbestosEvent>();
				for (Int32 i = 0; i < dt.Rows.Count; i++) {
					aglDetected.Add(ReadDataRow(dt.Rows[i]));
				}
				return aglDetected;
			} catch (Exception E) {
				throw new DataAccessException(sqlString, E);
			}
		}

		/// <summary>
		/// AsbestosDataCode is not written. After the insert, the same batch selects the highest
		/// AsbestosDataCode under the record's header, and ExecuteScalar's value becomes the
		/// return. Text fields are passed through SafeSqlLiteral inside single quotes, while
		/// ConvertDateSqlString's result is placed without quotes around it.
		/// </summary>
		public Int32 Create(AsbestosEvent asbestosEventIn, SQLServer server) {
			string sqlString = @"insert into [Surveys - Asbestos - Data] (
	[ActionRequired], 
	[AsbestosHeaderCode], 
	[AsbestosSummaryCode], 
	[Comments], 
	[ConsultantName], 
	[PropertyCode], 
	[ReviewDate], 
	[SurveyorName]
	) values ('" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.ActionRequired) + "', " + asbestosEventIn.AsbestosHeaderCode + ", " + asbestosEventIn.AsbestosSummaryCode + ", '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.Comments) + "', '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.ConsultantName) + "', " + asbestosEventIn.PropertyCode + ", " + SqlHelpers.ConvertDateSqlString(asbestosEventIn.ReviewDate) + ", '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.SurveyorName) + "' ); select max([AsbestosDataCode]) from [Surveys - Asbestos - Data] where [AsbestosHeaderCode] = " + asbestosEventIn.AsbestosHeaderCode + ";";
			try {
				return Convert.ToInt32(server.ExecuteScalar(sqlString));
			} catch (Exception E) {
				throw new DataAccessException(sqlString, E);
			}
		}

		/// <summary>
		/// Overwrites every other column of the row whose AsbestosDataCode matches, so the record
		/// passed in should be fully populated; unset strings and a null date are written too.
		/// </summary>
		public void Update(AsbestosEvent asbestosEventIn, SQLServer server) {
			string sqlString = @"update [Surveys - Asbestos - Data] set [ActionRequired] = '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.ActionRequired) + "', [AsbestosHeaderCode] = " + asbestosEventIn.AsbestosHeaderCode + ", [AsbestosSummaryCode] = " + asbestosEventIn.AsbestosSummaryCode + ", [Comments] = '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.Comments) + "', [ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.ConsultantName) + "', [PropertyCode] = " + asbestosEventIn.PropertyCode + ", [ReviewDate] = " + SqlHelpers.ConvertDateSqlString(asbestosEventIn.ReviewDate) + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(asbestosEventIn.SurveyorName) + "' where [AsbestosDataCode] = " + asbestosEventIn.AsbestosDataCode + ";";
			try {
				server.Execute(sqlString);
			} catch (Exception E) {
				throw new DataAccessException(sqlString, E);
			}
		}

		/// <summary>
		/// Removes the row with this code through Execute; nothing is read back.
		/// </summary>
		public void Delete(Int32 asbestosDataCode, SQLServer server) {
			string sqlString = "delete from [Surveys - Asbestos - Data] where [AsbestosDataCode] = " + asbestosDataCode + ";";
			try {
				server.Execute(sqlString);
			} catch (Exception E) {
				throw new DataAccessException(sqlString, E);
			}
		}

		#endregion //Methods

	}

	#endregion //AsbestosEventDao

}
