using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using Lifespan.Common;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Reads and writes the transfer objects whose public fields carry the names of their table's
    /// columns (DecentHomes, Whqs, RatesData). A field with no column of that name is left as it is
    /// on reading and is not written; the values go to the database as parameters.
    /// </summary>
    internal static class TransferObjectRows
    {
        public static T FromRow<T>(DataRow row) where T : new()
        {
            return (T)SqlHelpers.CreateItemFromRow<T>(row);
        }

        /// <summary>
        /// The fields of the item that are columns of the table, less those named in leaveOut
        /// (the identity column).
        /// </summary>
        private static List<FieldInfo> Columns(SQLServer server, string table, object item, string[] leaveOut)
        {
            DataColumnCollection columns = server.GetDataTable("select top 0 * from [" + table + "]").Columns;
            List<FieldInfo> fields = new List<FieldInfo>();
            foreach (FieldInfo field in item.GetType().GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (columns.Contains(field.Name) && Array.IndexOf(leaveOut, field.Name) < 0) fields.Add(field);
            }
            return fields;
        }

        private static SqlParameter[] Parameters(List<FieldInfo> fields, object item)
        {
            SqlParameter[] parameters = new SqlParameter[fields.Count];
            for (int i = 0; i < fields.Count; i++)
            {
                parameters[i] = new SqlParameter("@p" + i, fields[i].GetValue(item) ?? DBNull.Value);
            }
            return parameters;
        }

        public static void Insert(SQLServer server, string table, object item, params string[] leaveOut)
        {
            List<FieldInfo> fields = Columns(server, table, item, leaveOut);
            List<string> names = new List<string>(), values = new List<string>();
            for (int i = 0; i < fields.Count; i++)
            {
                names.Add("[" + fields[i].Name + "]");
                values.Add("@p" + i);
            }
            string sql = "insert into [" + table + "] (" + string.Join(",", names) + ") values (" + string.Join(",", values) + ")";
            try
            {
                server.Execute(sql, Parameters(fields, item));
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Writes every column of the rows whose key column equals the item's key field.
        /// </summary>
        public static void Update(SQLServer server, string table, object item, string key, params string[] leaveOut)
        {
            List<FieldInfo> fields = Columns(server, table, item, leaveOut);
            List<string> sets = new List<string>();
            for (int i = 0; i < fields.Count; i++)
            {
                sets.Add("[" + fields[i].Name + "] = @p" + i);
            }
            string sql = "update [" + table + "] set " + string.Join(", ", sets) + " where [" + key + "] = @key";
            SqlParameter[] parameters = Parameters(fields, item);
            Array.Resize(ref parameters, parameters.Length + 1);
            parameters[parameters.Length - 1] = new SqlParameter("@key", item.GetType().GetField(key).GetValue(item));
            try
            {
                server.Execute(sql, parameters);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
    }
}
