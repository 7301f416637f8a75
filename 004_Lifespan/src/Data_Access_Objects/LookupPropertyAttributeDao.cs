/*
 * Reads and writes rows of the [Lookup - Property - Attributes] table, turning each row into a
 * LookupPropertyAttribute and each LookupPropertyAttribute back into insert or update SQL. Every
 * public operation comes in two forms. One takes a SQLServer. The other gets a server from
 * Utilities.CreateSqlServer and passes it to the first. SQL is built as text: string values go
 * through SqlHelpers.SafeSqlLiteral inside single quotes, and booleans go through
 * SqlHelpers.ConvertBooleanToBit. Any exception raised while a statement runs is rethrown as a
 * DataAccessException carrying the SQL text, so callers can see which statement failed.
 */
using System;
using System.Data;
using System.Collections;
using System.Data.SqlClient;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// The class holds no state besides the table name, so one instance can serve any number of
    /// calls and servers.
    /// </summary>
    public class LookupPropertyAttributeDao
    {
        /// <summary>
        /// This bracketed table name is used only by LookupPropertyAttributes_Get_All and
        /// LookupPropertyAttributes_Delete_By_Attribute_List. The other queries spell the same name
        /// inline, so renaming the table means changing both places.
        /// </summary>
        private string LookupPropertyAttributes_TableName = "[Lookup - Property - Attributes]";

        public LookupPropertyAttributeDao()
        { }

        /// <summary>
        ///  Returns all columns of the attribute lookup table
        /// </summary>
        public DataTable LookupPropertyAttributes_Get_All()
        {
            // Calls Utilities.CreateSqlServer on every call and delegates to the overload that
            // takes a server; the wrappers below follow the same pattern.
            return LookupPropertyAttributes_Get_All(Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Deletes Lookup-property-attribute whose attribute is specified in attributes string arraylist
        /// </summary>
        /// <param name="Attributes"></param>
        public void LookupPropertyAttributes_Delete_By_Attribute_List(ArrayList Attributes)
        {
            // An empty list reaches the overload, which then sends nothing to the database.
            LookupPropertyAttributes_Delete_By_Attribute_List(Attributes, Utilities.CreateSqlServer());
        }

        public ArrayList SelectMultipleLookupPropertyAttribute()
        {
            return SelectMultipleLookupPropertyAttribute(Utilities.CreateSqlServer());
        }

        public LookupPropertyAttribute SelectLookupPropertyAttribute(int AttributeCode)
        {
            return SelectLookupPropertyAttribute(AttributeCode, Utilities.CreateSqlServer());
        }

        public LookupPropertyAttribute SelectLookupPropertyAttribute(string Attribute)
        {
            return SelectLookupPropertyAttribute(Attribute, Utilities.CreateSqlServer());
        }

        public void CreateLookupPropertyAttribute(LookupPropertyAttribute lookuppropertyattributeIn)
        {
            CreateLookupPropertyAttribute(lookuppropertyattributeIn, Utilities.CreateSqlServer());
        }

        public void UpdateLookupPropertyAttribute(LookupPropertyAttribute lookuppropertyattributeIn)
        {
            UpdateLookupPropertyAttribute(lookuppropertyattributeIn, Utilities.CreateSqlServer());
        }

        public void DeleteLookupPropertyAttribute(int AttributeCode)
        {
            DeleteLookupPropertyAttribute(AttributeCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Returns every column and row of the table as an untyped DataTable, with no mapping to
        /// LookupPropertyAttribute, so callers read columns by name.
        /// </summary>
        public DataTable LookupPropertyAttributes_Get_All(SQLServer server)
        {
            // Declared before the try so the catch block can hand the statement text to
            // DataAccessException.
            string sql = "";
            try
            {

                sql = "Select * from " + LookupPropertyAttributes_TableName;
               return server.GetDataTable(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Loads every row, selecting the ten columns that lookupPropertyAttributes_Set reads, and
        /// returns an ArrayList of LookupPropertyAttribute. The query has no ORDER BY, so the list
        /// keeps the order the database returns. An empty table yields an empty list, not null.
        /// </summary>
        public ArrayList SelectMultipleLookupPropertyAttribute(SQLServer server)
        {
            ArrayList listReturn = new ArrayList();
            string sql = "select [Attribute],[AttributeCode],[Mandatory1],[Mandatory2],[Mandatory3],[Mandatory4],[Mandatory5],[MenuOrder],[SpecialistCode],[ValueList] from [Lookup - Property - Attributes];";
            try
            {
                DataTable dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    // DataTable rows are never null, so lookupPropertyAttributes_Set returns an
                    // object for each one and the list has exactly one entry per row.
                    listReturn.Add(this.lookupPropertyAttributes_Set(dt.Rows[i]));
                }
                return listReturn;

            }
            catch (Exception ex)
            {

                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Looks up one entry by its numeric AttributeCode, which is written straight into the
        /// WHERE clause; for example, code 42 gives where [AttributeCode] = 42.
        /// </summary>
        public LookupPropertyAttribute SelectLookupPropertyAttribute(int AttributeCode, SQLServer server)
        {
            string sql = "select [Attribute],[AttributeCode],[Mandatory1],[Mandatory2],[Mandatory3],[Mandatory4],[Mandatory5],[MenuOrder],[SpecialistCode],[ValueList] from [Lookup - Property - Attributes] where [AttributeCode] = " + AttributeCode + ";";
            try
            {
                DataRow dr = server.GetDataRow(sql);
                // When no row matches, the method returns null instead of throwing, so callers
                // must check the result.
                if (dr == null) return null;
                // Uses the same column-to-property mapping as lookupPropertyAttributes_Set, with
                // MenuOrder read as a 16-bit value and the codes as 32-bit values. A change to a
                // column type must be made in all three copies of this mapping.
                LookupPropertyAttribute lookuppropertyattribute = new LookupPropertyAttribute();
                lookuppropertyattribute.Attribute = ConvertAdapter.ToString(dr["Attribute"]);
                lookuppropertyattribute.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
                lookuppropertyattribute.Mandatory1 = ConvertAdapter.ToBoolean(dr["Mandatory1"]);
                lookuppropertyattribute.Mandatory2 = ConvertAdapter.ToBoolean(dr["Mandatory2"]);
                lookuppropertyattribute.Mandatory3 = ConvertAdapter.ToBoolean(dr["Mandatory3"]);
                lookuppropertyattribute.Mandatory4 = ConvertAdapter.ToBoolean(dr["Mandatory4"]);
                lookuppropertyattribute.Mandatory5 = ConvertAdapter.ToBoolean(dr["Mandatory5"]);
                lookuppropertyattribute.MenuOrder = ConvertAdapter.ToInt16(dr["MenuOrder"]);
                lookuppropertyattribute.SpecialistCode = ConvertAdapter.ToInt32(dr["SpecialistCode"]);
                lookuppropertyattribute.ValueList = ConvertAdapter.ToBoolean(dr["ValueList"]);
                return lookuppropertyattribute;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Looks up one entry by its Attribute text, placed in single quotes after
        /// SqlHelpers.SafeSqlLiteral, and returns null when no row matches.
        /// </summary>
        public LookupPropertyAttribute SelectLookupPropertyAttribute(string Attribute, SQLServer server)
        {
            string sql = "select [Attribute],[AttributeCode],[Mandatory1],[Mandatory2],[Mandatory3],[Mandatory4],[Mandatory5],[MenuOrder],[SpecialistCode],[ValueList] from [Lookup - Property - Attributes] where [Attribute] = '" + SqlHelpers.SafeSqlLiteral(Attribute) + "';";
            try
            {
                DataRow dr = server.GetDataRow(sql);
                if (dr == null) return null;
                LookupPropertyAttribute lookuppropertyattribute = new LookupPropertyAttribute();
                lookuppropertyattribute.Attribute = ConvertAdapter.ToString(dr["Attribute"]);
                lookuppropertyattribute.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
                lookuppropertyattribute.Mandatory1 = ConvertAdapter.ToBoolean(dr["Mandatory1"]);
                lookuppropertyattribute.Mandatory2 = ConvertAdapter.ToBoolean(dr["Mandatory2"]);
                lookuppropertyattribute.Mandatory3 = ConvertAdapter.ToBoolean(dr["Mandatory3"]);
                lookuppropertyattribute.Mandatory4 = ConvertAdapter.ToBoolean(dr["Mandatory4"]);
                lookuppropertyattribute.Mandatory5 = ConvertAdapter.ToBoolean(dr["Mandatory5"]);
                lookuppropertyattribute.MenuOrder = ConvertAdapter.ToInt16(dr["MenuOrder"]);
                lookuppropertyattribute.SpecialistCode = ConvertAdapter.ToInt32(dr["SpecialistCode"]);
                lookuppropertyattribute.ValueList = ConvertAdapter.ToBoolean(dr["ValueList"]);
                return lookuppropertyattribute;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Inserts a new entry from every field except AttributeCode. That column is left out of
        /// the list, so its value comes from the table side, and the object's AttributeCode is
        /// neither used nor refreshed after the insert.
        /// </summary>
        public void CreateLookupPropertyAttribute(LookupPropertyAttribute lookuppropertyattributeIn, SQLServer server)
        {
            string sql = "insert into [Lookup - Property - Attributes] ([Attribute],[Mandatory1],[Mandatory2],[Mandatory3],[Mandatory4],[Mandatory5],[MenuOrder],[SpecialistCode],[ValueList]) values ('" + SqlHelpers.SafeSqlLiteral(lookuppropertyattributeIn.Attribute) + "' , " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory1) + ", " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory2) + ", " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory3) + ", " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory4) + ", " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory5) + ", " + lookuppropertyattributeIn.MenuOrder + ", " + lookuppropertyattributeIn.SpecialistCode + ", " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.ValueList) + ")";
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
        /// Overwrites every other column, including the Attribute text, of the row whose
        /// AttributeCode equals the object's. A code that matches no row changes nothing and raises
        /// no error here.
        /// </summary>
        public void UpdateLookupPropertyAttribute(LookupPropertyAttribute lookuppropertyattributeIn, SQLServer server)
        {
            string sql = "update [Lookup - Property - Attributes] set [Attribute] = '" + SqlHelpers.SafeSqlLiteral(lookuppropertyattributeIn.Attribute) + "' , [Mandatory1] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory1) + ", [Mandatory2] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory2) + ", [Mandatory3] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory3) + ", [Mandatory4] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory4) + ", [Mandatory5] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.Mandatory5) + ", [MenuOrder] = " + lookuppropertyattributeIn.MenuOrder + ", [SpecialistCode] = " + lookuppropertyattributeIn.SpecialistCode + ", [ValueList] = " + SqlHelpers.ConvertBooleanToBit(lookuppropertyattributeIn.ValueList) + " where [AttributeCode] = " + lookuppropertyattributeIn.AttributeCode + ";";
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
        /// Deletes by AttributeCode only; a code that matches nothing leaves the table unchanged.
        /// </summary>
        public void DeleteLookupPropertyAttribute(int AttributeCode, SQLServer server)
        {
            string sql = "delete from [Lookup - Property - Attributes] where [AttributeCode] = " + AttributeCode + ";";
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
        /// Builds one DELETE with an IN list of quoted attribute names, so all listed entries go in
        /// a single statement; for example, ["Roof", "Walls"] becomes where Attribute in
        /// ('Roof','Walls').
        /// </summary>
        public void LookupPropertyAttributes_Delete_By_Attribute_List(ArrayList Attributes, SQLServer server)
        {
            // An empty list is skipped entirely, because an empty IN () would not be valid SQL. A
            // null list throws NullReferenceException here, outside the try, so that exception is
            // not wrapped.
            if (Attributes.Count > 0)
            {
                // The foreach casts each element to string, so a non-string element throws
                // InvalidCastException before any SQL is sent.
                string AttributesList = "";

                //create the list
                foreach (string s in Attributes)
                {
                    // A comma goes before every name except the first.
                    if (AttributesList.Length > 0)
                        AttributesList += ",";
                    AttributesList += "'" + SqlHelpers.SafeSqlLiteral(s) + "'";
                }// next

                //delete the lookup entries for specified attributes
                string sql = "";
                try
                {
                    sql = "delete from " + LookupPropertyAttributes_TableName;
                    sql += " where Attribute in (" + AttributesList + ")";
                    server.Execute(sql);
                }
                catch (Exception ex)
                {
                    throw new DataAccessException(sql, ex);
                }
            }
        }



        /// <summary>
        /// Maps one row to a LookupPropertyAttribute and returns null for a null row.
        /// ConvertAdapter converts each column, and a row missing any of the ten named columns
        /// makes the DataRow indexer throw.
        /// </summary>
        public  LookupPropertyAttribute lookupPropertyAttributes_Set(DataRow dr)
        {
            LookupPropertyAttribute p = null;
            if (dr != null)
            {
                p = new LookupPropertyAttribute();
                p.Attribute = ConvertAdapter.ToString(dr["Attribute"]);
                p.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
                p.Mandatory1 = ConvertAdapter.ToBoolean(dr["Mandatory1"]);
                p.Mandatory2 = ConvertAdapter.ToBoolean(dr["Mandatory2"]);
                p.Mandatory3 = ConvertAdapter.ToBoolean(dr["Mandatory3"]);
                p.Mandatory4 = ConvertAdapter.ToBoolean(dr["Mandatory4"]);
                p.Mandatory5 = ConvertAdapter.ToBoolean(dr["Mandatory5"]);
                p.MenuOrder = ConvertAdapter.ToInt16(dr["MenuOrder"]);
                p.SpecialistCode = ConvertAdapter.ToInt32(dr["SpecialistCode"]);
                p.ValueList = ConvertAdapter.ToBoolean(dr["ValueList"]);
            }
            return p;
        }
    } // class

}
