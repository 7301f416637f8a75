/*
 * Reads, writes and deletes the per-property attribute rows in [Surveys - Property Attributes],
 * mapping each row to a PropertyAttribute through DataRowToPropertyAttribute. Every method takes
 * the SQLServer to use from its caller. Any exception raised inside a method's try block is
 * rethrown as a DataAccessException carrying the SQL text. Single rows are addressed by
 * AttributeCode, while the bulk update and delete address rows by Attribute name across several
 * properties. To do so, they put the passed object's PropertyCode in front of a comma-separated
 * list of codes and rebuild that list through FormatPropertyCodeList before placing it in an IN
 * clause.
 */
using System;
using System.Data;
using System.Collections;
using System.Data.SqlClient;
using System.Globalization;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
namespace Lifespan.Data_Access_Objects
{
    public partial class PropertyAttributeDao
    {
        public PropertyAttributeDao()
        { }

        /// <summary>
        /// Returns a one-column DataTable with each propertyCode that holds the named attribute,
        /// listed once; an attribute no property has gives an empty table.
        /// </summary>
        public DataTable SelectPropertyCodesWithAttribute(string Attribute, SQLServer server)
        {
            string sql = "select DISTINCT(propertyCode) from [Surveys - Property Attributes] "
              + "where Attribute = '" + SqlHelpers.SafeSqlLiteral(Attribute) + "'";
            try
            {
                return server.GetDataTable(sql);
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Lists all attributes of one property, inner-joined to the lookup table on the Attribute
        /// name. A survey row whose name has no lookup entry is left out, and a name listed twice
        /// in the lookup yields that row twice. Rows are ordered by the lookup table's MenuOrder,
        /// while the MenuOrder placed on each object is the one stored on the survey row.
        /// </summary>
        public ArrayList SelectMultiplePropertyAttribute( int PropertyCode,SQLServer server)
        {
            ArrayList listReturn = new ArrayList();
            string sql = "select [Surveys - Property Attributes].[Attribute],[Surveys - Property Attributes].[AttributeCode],[Surveys - Property Attributes].[MenuOrder],[Surveys - Property Attributes].[PropertyCode],[Surveys - Property Attributes].[Updated],[Surveys - Property Attributes].[Value],[Surveys - Property Attributes].[ValueCode], [Surveys - Property Attributes].[SurveyorName], [Surveys - Property Attributes].[SurveyDate] from [Surveys - Property Attributes]  "
            + " inner join [Lookup - Property - Attributes] on [Lookup - Property - Attributes].[Attribute] = [Surveys - Property Attributes].[Attribute] where [PropertyCode] = " + PropertyCode + " order by [Lookup - Property - Attributes].[MenuOrder];";
            try
            {
                DataTable dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    DataRow dataRowToCurrent = dt.Rows[i];
                    listReturn.Add(DataRowToPropertyAttribute(dataRowToCurrent));
                }
                return listReturn;

            }
            catch (Exception ex)
            {

                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Fetches a row by AttributeCode alone and returns null when none matches.
        /// </summary>
        public PropertyAttribute SelectPropertyAttribute(int AttributeCode,SQLServer server)
        {
            string sql = "select [Attribute],[AttributeCode],[MenuOrder],[PropertyCode],[Updated],[Value],[ValueCode], [SurveyorName], [SurveyDate] from [Surveys - Property Attributes] where [AttributeCode] = " + AttributeCode + ";";
            try
            {
                DataRow dr = server.GetDataRow(sql);
                if (dr == null) return null;
                return DataRowToPropertyAttribute(dr);
            }
            catch(Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Fetches the row with the given attribute name on the given property, and returns null
        /// when that property lacks it.
        /// </summary>
        public PropertyAttribute SelectPropertyAttribute(int PropertyCode, string Attribute, SQLServer server)
        {
            string sql = "select [Attribute],[AttributeCode],[MenuOrder],[PropertyCode],[Updated],[Value],[ValueCode], [SurveyorName], [SurveyDate] from [Surveys - Property Attributes] where [PropertyCode] = " + PropertyCode + " and [Attribute] = '" + SqlHelpers.SafeSqlLiteral(Attribute) + "'";
            try
            {
                DataRow dr = server.GetDataRow(sql);
                    if (dr == null) return null;
                return DataRowToPropertyAttribute(dr);
            }
            catch(Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
        }

        /// <summary>
        /// Inserts a row without AttributeCode, so that value comes from the table side. Attribute,
        /// Value and SurveyorName are quoted after SqlHelpers.SafeSqlLiteral, while the text from
        /// SqlHelpers.ConvertDateSqlString is added with no quotes here.
        /// </summary>
        public void CreatePropertyAttribute(PropertyAttribute propertyattributeIn, SQLServer server)
        {
            string sql = "insert into [Surveys - Property Attributes] ([Attribute],[MenuOrder],[PropertyCode],[Updated],[Value],[ValueCode], [SurveyorName], [SurveyDate] ) values ('" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute) + "' , " + propertyattributeIn.MenuOrder + ", " + propertyattributeIn.PropertyCode + ", " + SqlHelpers.ConvertBooleanToBit(propertyattributeIn.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Value) + "' , " + propertyattributeIn.ValueCode + ", '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.SurveyorName) + "', " + SqlHelpers.ConvertDateSqlString(propertyattributeIn.SurveyDate) + ")";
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
        /// Differs from CreatePropertyAttribute only in writing AttributeCode explicitly, so the
        /// object's existing code is kept in the new row.
        /// </summary>
        public void CreatePropertyAttributeCopy(PropertyAttribute propertyattributeIn, SQLServer server)
        {
            string sql = "insert into [Surveys - Property Attributes] ([Attribute],[MenuOrder],[PropertyCode],[AttributeCode],[Updated],[Value],[ValueCode], [SurveyorName], [SurveyDate] ) values ('" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute) + "' , " + propertyattributeIn.MenuOrder + ", " + propertyattributeIn.PropertyCode + ", " + propertyattributeIn.AttributeCode + ", " + SqlHelpers.ConvertBooleanToBit(propertyattributeIn.Updated) + ", '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Value) + "' , " + propertyattributeIn.ValueCode + ", '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.SurveyorName) + "', " + SqlHelpers.ConvertDateSqlString(propertyattributeIn.SurveyDate) + ")";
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
        /// Rewrites every column of the row whose AttributeCode matches, including PropertyCode, so
        /// a different PropertyCode on the object moves the row to that property. AttributeCode is
        /// set to its own value.
        /// </summary>
        public void UpdatePropertyAttribute(PropertyAttribute propertyattributeIn, SQLServer server)
        {
            string sql = "update [Surveys - Property Attributes] set [Attribute] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute) + "' , [MenuOrder] = " + propertyattributeIn.MenuOrder + ", [PropertyCode] = " + propertyattributeIn.PropertyCode + ", [AttributeCode] = " + propertyattributeIn.AttributeCode + ", [Updated] = " + SqlHelpers.ConvertBooleanToBit(propertyattributeIn.Updated) + ", [Value] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Value) + "' , [ValueCode] = " + propertyattributeIn.ValueCode + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.SurveyorName) + "', [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(propertyattributeIn.SurveyDate) + " where [AttributeCode] = " + propertyattributeIn.AttributeCode + ";";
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
        /// Applies the object's Attribute, MenuOrder, Updated, Value, ValueCode, SurveyorName and
        /// SurveyDate to every row with the same Attribute name, on the object's property and on
        /// each listed property. PropertyCode and AttributeCode are left unchanged.
        /// </summary>
        public void UpdatePropertyAttribute(PropertyAttribute propertyattributeIn, string property_Code_list, SQLServer server)
        {
            // The object's own property is always included. For example, PropertyCode 12 with the
            // list "34, 56" becomes "12,34, 56", and an empty list gives "12". A null list throws
            // here, before the try, so that exception is not wrapped.
            if (property_Code_list.Length > 0)
            {
                property_Code_list = propertyattributeIn.PropertyCode + "," + property_Code_list;
            }
            else
            {
                property_Code_list = propertyattributeIn.PropertyCode.ToString();
            }
            // Normalises the list to plain integers; a non-numeric entry throws FormatException
            // here, outside the try, and no SQL runs.
            property_Code_list = FormatPropertyCodeList(property_Code_list);
            // [Attribute] is both set and matched with the same value, so this overload never
            // renames an attribute.
            string sql= "update [Surveys - Property Attributes] set [Attribute] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute)
                + "' , [MenuOrder] = " + propertyattributeIn.MenuOrder 
                + ", [Updated] = " + SqlHelpers.ConvertBooleanToBit(propertyattributeIn.Updated) 
                + ", [Value] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Value) + "' , [ValueCode] = " + propertyattributeIn.ValueCode + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.SurveyorName) + "', [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(propertyattributeIn.SurveyDate) + 
                " where [Attribute] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute) + "' and [PropertyCode] in ("+property_Code_list+");";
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
        /// Deletes the single row with this AttributeCode; a code that matches nothing leaves the
        /// table unchanged.
        /// </summary>
        public void DeletePropertyAttribute(int AttributeCode,SQLServer server)
        {
            string sql = "delete from [Surveys - Property Attributes]  where [AttributeCode] = " + AttributeCode;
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
        /// Method to delete a property attribute with a given attribute from the current property and a list of property codes, matching its value unless deleteAll is true
        /// </summary>
        /// <param name="propertyattributeIn">contains the attribute and a property code containing the current context</param>
        /// <param name="property_Code_list">List of property codes</param>
        /// <param name="deleteAll">a boolean indicating whether to delete the attribute regardless of its value</param>
        public void DeletePropertyAttribute(PropertyAttribute propertyattributeIn, string property_Code_list, bool deleteAll, SQLServer server)
        {
            // As in the bulk update, the object's PropertyCode is put in front of the list, and
            // FormatPropertyCodeList then rejects non-numeric entries before any SQL runs.
            if (property_Code_list.Length > 0)
            {
                property_Code_list = propertyattributeIn.PropertyCode + "," + property_Code_list;
            }
            else
            {
                property_Code_list = propertyattributeIn.PropertyCode.ToString();
            }
            property_Code_list = FormatPropertyCodeList(property_Code_list);

            string sql = "delete from [Surveys - Property Attributes] ";
            sql += " where [Attribute] = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Attribute) + "'";
            // When deleteAll is false, a row must also match the object's value: on ValueCode when
            // it is above zero, otherwise on the Value text. For example, ValueCode 7 adds and
            // [ValueCode] = '7', while ValueCode 0 with Value "Brick" adds and [Value] = 'Brick'.
            if (!deleteAll)
            { //deleteAll == false insert the value equality condition
                if (propertyattributeIn.ValueCode > 0)
                    sql += " and [ValueCode]  = '" + propertyattributeIn.ValueCode + "'";
                else sql += " and [Value]  = '" + SqlHelpers.SafeSqlLiteral(propertyattributeIn.Value) + "'";
            }
            // The property restriction is added last, after any value condition, so every path
            // ends the statement with the IN list.
            sql += " and [PropertyCode] in (" + property_Code_list + ");";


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
        /// Removes every attribute row of one property in a single statement.
        /// </summary>
        public void DeleteMultiplePropertyAttribute(int PropertyCode,SQLServer server)
        {
            string sql = "delete from [Surveys - Property Attributes] where [PropertyCode] = " + PropertyCode + ";";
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
        /// Splits on commas, drops empty and whitespace-only pieces, parses each piece as an
        /// invariant-culture integer and rejoins them with commas and no spaces; for example, " 12
        /// , ,-3" becomes "12,-3". Input with no codes returns an empty string, which the two
        /// callers never produce because they always add a PropertyCode first.
        /// </summary>
        private static string FormatPropertyCodeList(string propertyCodes)
        {
            string list = "";
            foreach (string part in propertyCodes.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string trimmed = part.Trim();
                if (trimmed.Length == 0) continue;
                // NumberStyles.Integer allows only surrounding whitespace and a leading sign. Any
                // other text throws FormatException, and a value beyond Int32 throws
                // OverflowException; neither is caught anywhere in this class.
                int code = int.Parse(trimmed, NumberStyles.Integer, CultureInfo.InvariantCulture);
                if (list.Length > 0) list += ",";
                list += code.ToString(CultureInfo.InvariantCulture);
            }
            return list;
        }

        /// <summary>
        /// Maps a row to a PropertyAttribute without a null check, so callers test for null first,
        /// as the single-row selects do. SurveyDate is read through
        /// ConvertAdapter.ToNullableDateTime, unlike the other columns. A row missing any of the
        /// nine read columns makes the DataRow indexer throw.
        /// </summary>
        public  PropertyAttribute DataRowToPropertyAttribute(DataRow dr)
        {
            PropertyAttribute propertyattribute = new PropertyAttribute();

            propertyattribute.Attribute = ConvertAdapter.ToString(dr["Attribute"]);
            propertyattribute.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
            propertyattribute.MenuOrder = ConvertAdapter.ToInt16(dr["MenuOrder"]);
            propertyattribute.PropertyCode = ConvertAdapter.ToInt32(dr["PropertyCode"]);
            propertyattribute.Updated = ConvertAdapter.ToBoolean(dr["Updated"]);
            propertyattribute.SurveyorName = ConvertAdapter.ToString(dr["SurveyorName"]);
            propertyattribute.SurveyDate = ConvertAdapter.ToNullableDateTime(dr["SurveyDate"]);
            propertyattribute.Value = ConvertAdapter.ToString(dr["Value"]);
            propertyattribute.ValueCode = ConvertAdapter.ToInt32(dr["ValueCode"]);
            return propertyattribute;
        }

    } // class
}
