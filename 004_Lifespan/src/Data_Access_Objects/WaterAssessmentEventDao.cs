/*
 * Maps rows of the [Surveys - Water - Assessment Events] table to WaterAssessmentEvent objects and
 * back, with selects by parent assessment or by event code, plus insert, update and delete by
 * event code. Each method builds its SQL text, then runs it on the SQLServer passed in. The query
 * is built before the try block, so any failure can be rethrown as a DataAccessException that
 * carries that text with the original exception. Both selects feed rows through
 * DataRowToWaterAssessmentEvent, so their column lists must stay in step with it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Holds no fields, so one instance can serve any connection passed to its methods.
	/// </summary>
	public class WaterAssessmentEventDao
	{
		public WaterAssessmentEventDao()
		{
		}

        /// <summary>
        /// Reads seven columns by name, so any query feeding it must return all of them. The two
        /// dates go through the nullable converter, so an event may carry no EventDate or
        /// ReviewDate.
        /// </summary>
        public WaterAssessmentEvent DataRowToWaterAssessmentEvent(System.Data.DataRow MyRow)
        {
			WaterAssessmentEvent ent = new WaterAssessmentEvent();
			ent.WaterAssessmentEventCode = ConvertAdapter.ToInt32(MyRow["WaterAssessmentEventCode"]);
			ent.WaterAssessmentCode = ConvertAdapter.ToInt32(MyRow["WaterAssessmentCode"]);
			ent.ConsultantName = ConvertAdapter.ToString(MyRow["ConsultantName"]);
			ent.SurveyorName = ConvertAdapter.ToString(MyRow["SurveyorName"]);
			ent.EventDate = ConvertAdapter.ToNullableDateTime(MyRow["EventDate"]);
			ent.ReviewDate = ConvertAdapter.ToNullableDateTime(MyRow["ReviewDate"]);
			ent.Comments = ConvertAdapter.ToString(MyRow["Comments"]);
			return ent;
        }


        public List<WaterAssessmentEvent> SelectMultipleWaterAssessmentEvent(int WaterAssessmentCode, SQLServer server)
        {
			// Filters on the parent assessment, so one assessment can yield zero, one or many
			// events.
			string query = "select [WaterAssessmentEventCode],[WaterAssessmentCode],[ConsultantName],[SurveyorName],[EventDate],[ReviewDate],[Comments] from [Surveys - Water - Assessment Events] " +
				" where [WaterAssessmentCode] = " + WaterAssessmentCode + ";";

            try
            {
                DataTable dt = server.GetDataTable(query);
                List<WaterAssessmentEvent> result = new List<WaterAssessmentEvent>();

                // A query with no matching rows returns an empty list, not null.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow MyRow = dt.Rows[i];
                    result.Add(DataRowToWaterAssessmentEvent(MyRow));
                }

                return result;
            }
            catch (Exception e)
            {
                // Keeps the failing SQL text next to the original error for diagnosis.
                throw new DataAccessException(query, e);
            }
        }


        public WaterAssessmentEvent SelectWaterAssessmentEvent(int WaterAssessmentEventCode, SQLServer server)
        {
			// Filters on the event's own code, so at most one row is expected.
			string query = "select [WaterAssessmentEventCode],[WaterAssessmentCode],[ConsultantName],[SurveyorName],[EventDate],[ReviewDate],[Comments] from [Surveys - Water - Assessment Events]" +
			" where [WaterAssessmentEventCode] = " + WaterAssessmentEventCode + ";";

            try
            {
                DataRow dr = server.GetDataRow(query);
                // A missing event gives null rather than an exception, so callers must check the
                // result.
                if (dr == null)
                    return null;

                return DataRowToWaterAssessmentEvent(dr);
            }
            catch (Exception e)
            {
                throw new DataAccessException(query, e);
            }
        }


        public int CreateWaterAssessmentEvent(WaterAssessmentEvent WaterAssessmentEvent, SQLServer server)
        {
			// The insert leaves out WaterAssessmentEventCode so the database assigns it. The
			// trailing SELECT @@IDENTITY makes that new value the batch's scalar result. Text
			// fields are quoted and passed through SafeSqlLiteral, while dates go through
			// ConvertDateSqlString with no added quotes.
			string query = "insert into [Surveys - Water - Assessment Events] ([WaterAssessmentCode],[ConsultantName],[SurveyorName],[EventDate],[ReviewDate],[Comments]) values (" + WaterAssessmentEvent.WaterAssessmentCode + ", '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.ConsultantName) + "' , '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.SurveyorName) + "' , " + SqlHelpers.ConvertDateSqlString(WaterAssessmentEvent.EventDate) + ", " + SqlHelpers.ConvertDateSqlString(WaterAssessmentEvent.ReviewDate) + ", '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.Comments) + "' ); SELECT @@IDENTITY;";

            try
            {
                // The returned int is the new event's code, and UpdateWaterAssessmentEvent and
                // DeleteWaterAssessmentEvent find rows only by that code.
                return ConvertAdapter.ToInt32(server.ExecuteScalar(query));
            }
            catch (Exception e)
            {
                throw new DataAccessException(query, e);
            }
        }


        public void UpdateWaterAssessmentEvent(WaterAssessmentEvent WaterAssessmentEvent, SQLServer server)
        {
			// Rewrites every column, including the parent WaterAssessmentCode, of the row keyed by
			// WaterAssessmentEventCode. An unmatched code makes the statement affect no rows.
			string query = "update [Surveys - Water - Assessment Events] set [WaterAssessmentCode] = " + WaterAssessmentEvent.WaterAssessmentCode + ", [ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.ConsultantName) + "' , [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.SurveyorName) + "' , [EventDate] = " + SqlHelpers.ConvertDateSqlString(WaterAssessmentEvent.EventDate) + ", [ReviewDate] = " + SqlHelpers.ConvertDateSqlString(WaterAssessmentEvent.ReviewDate) + ", [Comments] = '" + SqlHelpers.SafeSqlLiteral(WaterAssessmentEvent.Comments) + "'  where [WaterAssessmentEventCode] = " + WaterAssessmentEvent.WaterAssessmentEventCode + ";";

            try
            {
                server.Execute(query);
            }
            catch (Exception e)
            {
                throw new DataAccessException(query, e);
            }
        }


        public void DeleteWaterAssessmentEvent(int WaterAssessmentEventCode, SQLServer server)
        {
			// An unknown code makes the delete affect no rows.
			string query = "delete from [Surveys - Water - Assessment Events] where [WaterAssessmentEventCode] = " + WaterAssessmentEventCode + ";";

            try
            {
                server.Execute(query);
            }
            catch (Exception e)
            {
                throw new DataAccessException(query, e);
            }
        }
    }

}
