/*
 * Reads and writes two text columns of one [Surveys - Properties] row. Both reads share
 * SelectNotes, which places the column name in the SQL text and binds the property code as a
 * parameter. The update sets both columns in one statement. Any failure is rethrown as a
 * DataAccessException that carries the SQL.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Reads and writes a property's notes, held on its [Surveys - Properties] row: [PropertyNotes]
    /// (the property notes) and [Comments] (the surveyor's notes).
    /// </summary>
    public class NotesDao
    {
        public NotesDao()
        { }

        public string SelectSurveyorsNotes(int PropertyCode, SQLServer server)
        {
            return SelectNotes("Comments", PropertyCode, server);
        }

        public string SelectPropertyNotes(int PropertyCode, SQLServer server)
        {
            return SelectNotes("PropertyNotes", PropertyCode, server);
        }

        /// <summary>
        /// Writes both notes of the property.
        /// </summary>
        public void UpdateNotes(int PropertyCode, string PropertyNotes, string SurveyorsNotes, SQLServer server)
        {
            string sql = "update [Surveys - Properties] set [PropertyNotes] = @PropertyNotes, [Comments] = @Comments where [PropertyCode] = @PropertyCode";
            try
            {
                // A null note is sent as DBNull.Value, so the column is set to SQL NULL rather
                // than failing. A code with no matching row updates nothing and raises no error.
                server.Execute(sql,
                    new SqlParameter("@PropertyNotes", (object)PropertyNotes ?? DBNull.Value),
                    new SqlParameter("@Comments", (object)SurveyorsNotes ?? DBNull.Value),
                    new SqlParameter("@PropertyCode", PropertyCode));
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        private string SelectNotes(string column, int PropertyCode, SQLServer server)
        {
            string sql = "select [" + column + "] from [Surveys - Properties] where [PropertyCode] = @PropertyCode";
            try
            {
                DataTable dt = server.GetDataTable(sql, new SqlParameter("@PropertyCode", PropertyCode));
                // No matching property returns an empty string; otherwise the first cell goes
                // through ConvertAdapter.ToString.
                return dt.Rows.Count == 0 ? String.Empty : ConvertAdapter.ToString(dt.Rows[0][0]);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
    }
}
