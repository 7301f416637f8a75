/*
 * Builds pieces of SQL text: quoted string literals, escaped LIKE patterns, date conversions in
 * day-month-year style, and bit values for booleans. Each of them gives the word NULL where the
 * input is missing. CreateItemFromRow works the other way, copying a DataRow into a new object by
 * matching column names to member names.
 */
using System;
using System.Globalization;

namespace Lifespan.Common
{
	public static class SqlHelpers
	{

		/// <summary>
		/// Doubling each quote keeps it inside the literal, so O'Brien becomes O''Brien. Null gives
		/// an empty string. The result has no surrounding quotes; the caller adds them.
		/// </summary>
		public static string SafeSqlLiteral(this string inputSQL)
		{
            if (inputSQL == null)
                return "";

            return inputSQL.Replace("'", "''");
		}

        public static string SafeSqlLikeClauseLiteral(string inputSQL)
        {
            if (inputSQL == null)
                return "";

            string outSql = inputSQL;

            outSql = inputSQL.Replace("'", "''"); //Make sure no closing SQL
            // Brackets are escaped before % and _, so the brackets added for those characters are
            // not escaped again. For example, "5%_[x" becomes "5[%][_][[]x".
            outSql = outSql.Replace("[", "[[]"); //Make escape [ character
            outSql = outSql.Replace("%", "[%]"); //Make escape % character
            outSql = outSql.Replace("_", "[_]"); //Make escape _ character
            return outSql;
        }

        public static string ConvertDateSqlString(string dateString)
        {
            if (dateString == null)
            {
                return "NULL";
            }

            if (dateString.Length == 0)
            {
                return "NULL";
            }

            // The text is quoted as given and read by the server as dd/mm/yyyy (style 103); it is
            // not checked here.
            return "convert(smalldatetime, '" + SafeSqlLiteral(dateString) + "', 103)";
        }

        public static string ConvertDateSqlString(DateTime dateIn)
        {
            // Style 103 reads dd/mm/yyyy, so the date is always written with the day before the month.
            return "convert(datetime, '" + SafeSqlLiteral(dateIn.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)) + "', 103)";
        }

        public static string ConvertDateSqlString(DateTime? dateIn)
        {
            if (!dateIn.HasValue)
            {
                return "NULL";
            }
            return ConvertDateSqlString(dateIn.Value);
        }

        public static string ConvertNullableBooleanToBit(object o)
        {
            // DBNull, null and empty text all give NULL. Anything else goes through
            // ConvertAdapter.ToBoolean, so "True" or "2" gives "1" and "abc" gives "0".
            if (o == DBNull.Value)
            {
                return "NULL";
            }
            if (o == null)
            {
                return "NULL";
            }
            if (string.IsNullOrEmpty(ConvertAdapter.ToString(o)))
            {
                return "NULL";
            }

            return ConvertBooleanToBit(ConvertAdapter.ToBoolean(o)).ToString();
        }

        public static int ConvertBooleanToBit(bool boolIn)
        {
            if (boolIn)
            {
                return 1;
            }
            else
            {
                return 0;
            }
        }

        public static string ConvertNullableBooleanToBit(bool? boolIn)
        {
            if (!boolIn.HasValue)
            {
                return "NULL";
            }
            return ConvertBooleanToBit(boolIn.Value).ToString();
        }

		/// <summary>
		/// A new T whose public fields and writable properties take the values of the row's
		/// columns of the same names (a DBNull gives the type's empty value: "", 0, false, null);
		/// members without a column keep their defaults.
		/// </summary>
		public static object CreateItemFromRow<T>(System.Data.DataRow row) where T : new()
		{
			T item = new T();
			foreach (System.Reflection.MemberInfo member in typeof(T).GetMembers(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance))
			{
				System.Reflection.FieldInfo field = member as System.Reflection.FieldInfo;
				System.Reflection.PropertyInfo property = member as System.Reflection.PropertyInfo;
				if ((field == null && (property == null || !property.CanWrite || property.GetIndexParameters().Length > 0)) || !row.Table.Columns.Contains(member.Name)) continue;
				Type type = field != null ? field.FieldType : property.PropertyType;
				object value = row[member.Name];
				Type underlying = Nullable.GetUnderlyingType(type);
				// Members of type object take the raw value, DBNull included. Members of type bool
				// go through ConvertAdapter.ToBoolean, so a column value of "1" or "-1" gives
				// true. Other types go through Convert.ChangeType, using the underlying type for a
				// nullable, so an int? member filled from a long column value of 5 gets 5.
				if (type == typeof(object)) { }
				else if (value == DBNull.Value || value == null) value = type == typeof(string) ? string.Empty : (type.IsValueType && underlying == null ? Activator.CreateInstance(type) : null);
				else if (type == typeof(bool)) value = ConvertAdapter.ToBoolean(value);
				else value = Convert.ChangeType(value, underlying ?? type, System.Globalization.CultureInfo.CurrentCulture);
				// Fields and properties are set through different reflection calls; the null
				// argument marks the property as not indexed.
				if (field != null) field.SetValue(item, value);
				else property.SetValue(item, value, null);
			}
			// Returned as object, so callers cast it to T.
			return item;
		}
	}

}
