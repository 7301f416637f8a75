using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.RdSAP2005WS;

namespace Lifespan
{
    /// <summary>
    /// Reads and writes the RdSAP 2005 improvement measures of a property: one row of
    /// [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] per PropertyCode, each column
    /// holding the SAP2005Improvements property of the same name.
    /// </summary>
    public class SAP2005ImprovementMeasures
    {
        private const string TableName = "[983 RdSAP2005-Surveys - Energy Survey - Improvement Measures]";

        private static readonly PropertyInfo[] Columns = typeof(SAP2005Improvements).GetProperties(BindingFlags.Public | BindingFlags.Instance);

        /// <summary>
        /// The measures of the property, or null when it has none.
        /// </summary>
        public SAP2005Improvements SelectSAP2005Improvements(int PropertyCode)
        {
            try
            {
                DataTable table = Utilities.CreateSqlServer().GetDataTable("select * from " + TableName + " where [PropertyCode] = @PropertyCode", new SqlParameter("@PropertyCode", PropertyCode));
                if (table.Rows.Count == 0) return null;
                return SAP2005Improvements_Return(table.Rows[0]);
            }
            catch (Exception exception)
            {
                throw new System.Exception("SAP2005 improvement measures for property " + PropertyCode + " were not retrieved successfully:" + Environment.NewLine + Environment.NewLine + exception.Message);
            }
        }

        /// <summary>
        /// The measures held in one row of the table; columns the row lacks keep their defaults.
        /// </summary>
        public SAP2005Improvements SAP2005Improvements_Return(DataRow row)
        {
            SAP2005Improvements improvements = new SAP2005Improvements();
            foreach (PropertyInfo column in Columns)
            {
                if (!row.Table.Columns.Contains(column.Name)) continue;
                object value = row[column.Name];
                if (column.PropertyType == typeof(string)) column.SetValue(improvements, ConvertAdapter.ToString(value), null);
                else if (column.PropertyType == typeof(bool)) column.SetValue(improvements, ConvertAdapter.ToBoolean(value), null);
                else if (column.PropertyType == typeof(int)) column.SetValue(improvements, ConvertAdapter.ToInt32(value), null);
                else if (column.PropertyType == typeof(long)) column.SetValue(improvements, ConvertAdapter.ToInt64(value), null);
                else if (column.PropertyType == typeof(double)) column.SetValue(improvements, ConvertAdapter.ToDouble(value), null);
            }
            return improvements;
        }

        /// <summary>
        /// The insert of one row; its values are the parameters Parameters(improvementsIn) gives.
        /// </summary>
        public string CreateSAP2005Improvements_SQL(SAP2005Improvements improvementsIn)
        {
            string names = string.Join(", ", Columns.Select(c => "[" + c.Name + "]"));
            string values = string.Join(", ", Columns.Select(c => "@" + c.Name));
            return "insert into " + TableName + " (" + names + ") values (" + values + ")";
        }

        public void CreateSAP2005Improvements(SAP2005Improvements improvementsIn)
        {
            Utilities.CreateSqlServer().Execute(CreateSAP2005Improvements_SQL(improvementsIn), Parameters(improvementsIn));
        }

        /// <summary>
        /// Overwrites every column of the property's row (PropertyCode of the argument).
        /// </summary>
        public void UpdateSAP2005Improvements(SAP2005Improvements improvementsIn)
        {
            string sets = string.Join(", ", Columns.Where(c => c.Name != "PropertyCode").Select(c => "[" + c.Name + "] = @" + c.Name));
            Utilities.CreateSqlServer().Execute("update " + TableName + " set " + sets + " where [PropertyCode] = @PropertyCode", Parameters(improvementsIn));
        }

        internal static SqlParameter[] Parameters(SAP2005Improvements improvements)
        {
            return Columns.Select(c => new SqlParameter("@" + c.Name, c.GetValue(improvements, null) ?? DBNull.Value)).ToArray();
        }
    }
}
