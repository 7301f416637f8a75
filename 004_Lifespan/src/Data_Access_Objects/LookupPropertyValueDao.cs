/*
 * Reads and changes rows of the [Lookup - Property - Values] table, where each row ties a Value
 * text and a MenuOrder to an AttributeCode and is identified by ValueCode. As in the document data
 * access class, each short overload builds a server through Utilities.CreateSqlServer and forwards
 * to the overload taking a Common.SQLServer. Queries are assembled as SQL strings, with text
 * passed through SqlHelpers.SafeSqlLiteral. Results come back either as raw DataTables or as
 * LookupPropertyValue objects built from rows. Most failures are rethrown as DataAccessException
 * holding the SQL text.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using Lifespan.Common;

/// <summary>
/// This class is the Data Access Object for the following table: Lookup - Property - Values
/// It has methods for selecting, inserting, and updating against the table.
/// </summary>
namespace Lifespan.Data_Access_Objects
{
	public class LookupPropertyValueDao
	{
		/// <summary>
		/// Used only by the Get_All and bulk delete methods; the other queries write the table name
		/// literally, so a table rename must change both places.
		/// </summary>
		private string LookupPropertyValues_TableName = "[Lookup - Property - Values]";

		public LookupPropertyValueDao()
		{
		}

		public System.Data.DataTable LookupPropertyValues_Get_All()
		{
			return LookupPropertyValues_Get_All(Utilities.CreateSqlServer());
		}

        public System.Data.DataTable LookupPropertyValues_Get_All_By_AttributeCode(int AttributeCode)
        {
            return LookupPropertyValues_Get_All_By_AttributeCode(AttributeCode, Utilities.CreateSqlServer());
        }

		//Selects an arraylist of new LookupPropertyValue.
		public ArrayList SelectMultipleLookupPropertyValue(int AttributeCode)
		{
			return SelectMultipleLookupPropertyValue(AttributeCode, Utilities.CreateSqlServer());
		}

		//Selects a new LookupPropertyValue.
		public LookupPropertyValue SelectLookupPropertyValue(int ValueCode)
		{
			return SelectLookupPropertyValue(ValueCode, Utilities.CreateSqlServer());
		}

		public LookupPropertyValue SelectLookupPropertyValue(int AttributeCode, string Value)
		{
			return SelectLookupPropertyValue(AttributeCode, Value, Utilities.CreateSqlServer());
		}

		//Insert a new LookupPropertyValue.
		public void CreateLookupPropertyValue(LookupPropertyValue lookuppropertyvalueIn)
		{
			CreateLookupPropertyValue(lookuppropertyvalueIn, Utilities.CreateSqlServer());
		}

		//Update a new LookupPropertyValue.
		public void UpdateLookupPropertyValue(LookupPropertyValue lookuppropertyvalueIn)
		{
			UpdateLookupPropertyValue(lookuppropertyvalueIn, Utilities.CreateSqlServer());
		}

		//Delete a new LookupPropertyValue.
		public void DeleteLookupPropertyValue(int ValueCode)
		{
			DeleteLookupPropertyValue(ValueCode, Utilities.CreateSqlServer());
		}

        /// <summary>
        /// AttributeCode arrives as a string here and is parsed to an integer by the server
        /// overload.
        /// </summary>
        public void LookupPropertyValues_Delete_By_AttributeCode(string AttributeCode)
        {
            LookupPropertyValues_Delete_By_AttributeCode(AttributeCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Values holds ValueCode entries as strings; the server overload quotes them into an IN
        /// list.
        /// </summary>
        public void LookupPropertyValues_Delete_By_ValueCode_List(System.Array Values)
        {
            LookupPropertyValues_Delete_By_ValueCode_List(Values, Utilities.CreateSqlServer());
        }

		//Input: some server
		//Output: DataTable of LookupPropertyValue rows
		//Purpose: Return all the LookupPropertyValue in Lookup - Property - Values as a DataTable
		public System.Data.DataTable LookupPropertyValues_Get_All(Common.SQLServer server)
		{
			string sql = "";
			try
			{
				// Select * returns every column of the table, so the DataTable's shape follows the
				// table definition rather than the four mapped fields.
				sql = "Select * from " + LookupPropertyValues_TableName;
				return server.GetDataTable(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

        public System.Data.DataTable LookupPropertyValues_Get_All_By_AttributeCode(int AttributeCode, Common.SQLServer server)
        {
            string sql = "";
            try
            {
                sql = "Select * from " + LookupPropertyValues_TableName;
                // Only rows of the given attribute are returned; an unknown code gives an empty
                // table.
                sql = sql + " where AttributeCode = " + AttributeCode;
                return server.GetDataTable(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }
		
		//Input: attribute code, some server
		//Output: arraylist of new LookupPropertyValue
		//Purpose: Return all the LookupPropertyValue in Lookup - Property - Values with the specified AttributeCode as an arraylist
		public ArrayList SelectMultipleLookupPropertyValue(int AttributeCode, Common.SQLServer server)
		{
			ArrayList newdata = new ArrayList();
			// No order by is requested, so rows arrive in whatever order the server returns them,
			// not sorted by MenuOrder; each row is mapped by lookupPropertyValues_Set.
			string sql = "select [AttributeCode],[MenuOrder],[Value],[ValueCode] from [Lookup - Property - Values] where [AttributeCode] = " + AttributeCode + ";";
            try
            {
                DataTable table = server.GetDataTable(sql);
                for (int i = 0; i < table.Rows.Count; i++)
                {
                    newdata.Add(lookupPropertyValues_Set(table.Rows[i]));
                }
                return newdata;                
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
		}
		
		//Input: value code, some connection
		//Output: a new LookupPropertyValue
		//Purpose: Return a specific LookupPropertyValue in [Lookup - Property - Values]
		public LookupPropertyValue SelectLookupPropertyValue(int ValueCode, Common.SQLServer server)
		{
			// A null row from GetDataRow means no value has this code, and null is returned.
			string sql = "select [AttributeCode],[MenuOrder],[Value],[ValueCode] from [Lookup - Property - Values] where [ValueCode] = " + ValueCode + ";";
			try
			{
                DataRow data = server.GetDataRow(sql);
				if(data == null)
				{
					return null;
				}
				// Maps the row inline with the same conversions as lookupPropertyValues_Set,
				// reading MenuOrder as a 16-bit integer.
				LookupPropertyValue newdata = new LookupPropertyValue();
				newdata.AttributeCode = ConvertAdapter.ToInt32(data["AttributeCode"]);
				newdata.MenuOrder = ConvertAdapter.ToInt16(data["MenuOrder"]);
				newdata.Value = ConvertAdapter.ToString(data["Value"]);
				newdata.ValueCode = ConvertAdapter.ToInt32(data["ValueCode"]);
				return newdata;
			}
			catch (Exception ex)
			{
				// The caught exception is rethrown as is rather than wrapped, so callers of this
				// overload see the original exception type instead of DataAccessException.
				throw ex;
			}
		}

		public LookupPropertyValue SelectLookupPropertyValue(int AttributeCode, string Value, Common.SQLServer server)
		{
			// Matches the exact Value text within one attribute and returns null when no row
			// matches.
			string sql = "select [AttributeCode],[MenuOrder],[Value],[ValueCode] from [Lookup - Property - Values] where [AttributeCode] = " + AttributeCode + " and [Value] = '" + SqlHelpers.SafeSqlLiteral(Value) + "'";
			try
			{
                DataRow row = server.GetDataRow(sql);

				if(row == null)
				{
					return null;
				}
				LookupPropertyValue data = new LookupPropertyValue();
				data.AttributeCode = ConvertAdapter.ToInt32(row["AttributeCode"]);
				data.MenuOrder = ConvertAdapter.ToInt16(row["MenuOrder"]);
				data.Value = ConvertAdapter.ToString(row["Value"]);
				data.ValueCode = ConvertAdapter.ToInt32(row["ValueCode"]);
				return data;
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}

	
		//Input: a LookupPropertyValue, some connection
		//Purpose: Inputs a record into [Lookup - Property - Values]
		public void CreateLookupPropertyValue(LookupPropertyValue lookuppropertyvalueIn, Common.SQLServer server)
		{
            // ValueCode is not part of the insert, so the new row's code comes from the table
            // rather than from the object.
            string sql = "insert into [Lookup - Property - Values] ([AttributeCode],[MenuOrder],[Value]) values ("
                      + lookuppropertyvalueIn.AttributeCode + ", "
                      + lookuppropertyvalueIn.MenuOrder + ", "
                      + "'" + SqlHelpers.SafeSqlLiteral(lookuppropertyvalueIn.Value) + "')";
			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}
		
		//Input: a LookupPropertyValue, some connection
		//Purpose: An action query to update properties (if necessary) in the [Lookup - Property - Values] with the based LookupPropertyValue data
		public void UpdateLookupPropertyValue(LookupPropertyValue lookuppropertyvalueIn, Common.SQLServer server)
		{
			// Finds the row by ValueCode and overwrites AttributeCode, MenuOrder and Value, so the
			// object must carry every field, not only the changed ones. This method does not check
			// whether a row matched.
			string sql = "update [Lookup - Property - Values] set [AttributeCode] = " + lookuppropertyvalueIn.AttributeCode 
                      + ", [MenuOrder] = " + lookuppropertyvalueIn.MenuOrder 
                      + ", [Value] = '"  + SqlHelpers.SafeSqlLiteral(lookuppropertyvalueIn.Value) 
                      + "' where [ValueCode] = " + lookuppropertyvalueIn.ValueCode + ";";
			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}
		}
		
		//Input: a value code, some connection
		//Purpose: An Action query to delete the [Lookup - Property - Values] that has the specified ValueCode
		public void DeleteLookupPropertyValue(int ValueCode, Common.SQLServer server)
		{
			// Removes the row with this ValueCode; a code with no row is not reported by this
			// method.
			string sql = "delete from [Lookup - Property - Values] where [ValueCode] = " + ValueCode + ";";
			try
			{
				server.Execute(sql);
			}
			catch (Exception ex)
			{
				throw new DataAccessException(sql, ex);
			}

		}

        /// <summary>
        /// The parse runs inside the try after sql already holds its first part. A non-numeric
        /// AttributeCode therefore surfaces as a DataAccessException whose SQL text stops at the
        /// table name, as in "delete from [Lookup - Property - Values]".
        /// </summary>
        public void LookupPropertyValues_Delete_By_AttributeCode(string AttributeCode, Common.SQLServer server)
        {
            string sql = "";

            try
            {
                sql = "delete from " + LookupPropertyValues_TableName;
                // Only the parsed integer reaches the where clause, never the caller's raw string.
                sql = sql + " where AttributeCode = " + int.Parse(AttributeCode);
                server.Execute(sql);

                return;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// An empty array sends no statement at all. The foreach casts each element to string, so a
        /// non-string element throws InvalidCastException, and because the loop runs before the try
        /// that error is not wrapped. Codes are joined as quoted literals; for example {"3","5"}
        /// gives where ValueCode in ('3','5').
        /// </summary>
        public void LookupPropertyValues_Delete_By_ValueCode_List(Array Values, Common.SQLServer server)
        {
            if (Values.Length > 0)
            {
                string lookup = "";

                foreach (string Value in Values)
                {
                    // The comma goes in only between entries, keeping the IN list free of a
                    // leading separator.
                    if (lookup.Length > 0)
                    {
                        lookup = lookup + ",";
                    }

                    lookup = lookup + "'" + SqlHelpers.SafeSqlLiteral(Value) + "'";
                }

                string sql = "";

                try
                {
                    sql = "delete from " + LookupPropertyValues_TableName;
                    sql = sql + " where ValueCode in (" + lookup + ")";
                    server.Execute(sql);

                    return;
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(sql, ex);
                }
            }
        }
		/// <summary>
		/// Returns null for a null row instead of throwing. Otherwise it reads the four columns by
		/// name, so the row must contain AttributeCode, MenuOrder, Value and ValueCode.
		/// </summary>
		public LookupPropertyValue lookupPropertyValues_Set(DataRow dr)
		{
			LookupPropertyValue lookupPropertyValuesObject = null;
			if (dr != null)
			{
				lookupPropertyValuesObject = new LookupPropertyValue();
				lookupPropertyValuesObject.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
				lookupPropertyValuesObject.MenuOrder = ConvertAdapter.ToInt16(dr["MenuOrder"]);
				lookupPropertyValuesObject.Value = ConvertAdapter.ToString(dr["Value"]);
				lookupPropertyValuesObject.ValueCode = ConvertAdapter.ToInt32(dr["ValueCode"]);
			}
			return lookupPropertyValuesObject;
		}
	}
}
