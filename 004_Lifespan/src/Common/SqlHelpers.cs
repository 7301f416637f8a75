#region

using System;
using System.Globalization;

#endregion

namespace Lifespan.Common
{
	public static class SqlHelpers
	{
		/// <summary>
		/// This function makes a sql string safe to check for a literal string value.  It replaces
		/// ' with '' to protect against sql injection.  Sql injection prevention relies on the 
		/// current code page being a single byte code page.  Strings must be stored in sql server
		/// as varchar, not nvarchar.
		/// </summary>
		/// <param name="inputSQL"></param>
		/// <returns></returns>
		public static string SafeSqlLiteral(string inputSQL)
		{
			if (inputSQL == null)
			{
				// A null input gives an empty string, not NULL, so the caller's quotes produce ''.
				return "";
			}

			return inputSQL.Replace("'", "''");
		}

		/// <summary>
		/// This function makes a sql string safe to check for a literal string value.  It replaces
		/// ' with '' to protect against sql injection.  Sql injection prevention relies on the 
		/// current code page being a single byte code page.  Strings must be stored in sql server
		/// as varchar, not nvarchar.. Also, this assumes you are NOT
		/// using wildcards in the LIKE as this would confuse the ones used for standard SQL filtering
		/// </summary>
		/// <param name="inputSQL"></param>
		/// <returns></returns>
		public static string SafeSqlLikeClauseLiteral(string inputSQL)
		{
			if (inputSQL == null)
			{
				return "";
			}
			var safeString = inputSQL;
			// Doubling the quotes first keeps the bracket escapes from changing the quoting.
			safeString = inputSQL.Replace("'", "''");
			// "[" must be escaped before "%" and "_", because those replacements add brackets of
			// their own. In the other order, "[%]" would become "[[]%]".
			safeString = safeString.Replace("[", "[[]");
			// For example, "50%_a" becomes "50[%][_]a", so LIKE matches these characters literally
			// instead of treating them as wildcards.
			safeString = safeString.Replace("%", "[%]");
			safeString = safeString.Replace("_", "[_]");
			return safeString;
		}

		public static string ConvertDateSqlString(string dateString)
		{
			if (dateString == null)
			{
				return "NULL";
			}

			// An empty string is stored as NULL, the same as a null string.
			if (dateString.Length == 0)
			{
				return "NULL";
			}
			// Style 103 means day/month/year, so '31/12/2020' is read as 31 December.
			return "convert(smalldatetime, '" + SafeSqlLiteral(dateString) + "', 103)";
		}

		public static string ConvertDateSqlString(DateTime dateIn)
		{
			// Style 103 reads dd/mm/yyyy, so the date is always written with the day before the month.
			return "convert(datetime, '" + SafeSqlLiteral(dateIn.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)) + "', 103)";
		}

		public static string ConvertDateSqlString(DateTime? dateIn)
		{
			if (dateIn == null)
			{
				return "NULL";
			}
			else
			{
				return ConvertDateSqlString((DateTime)dateIn);
			}
		}

		public static string ConvertNullableBooleanToBit(Object o)
		{
			// DataRow gives back DBNull.Value for nullable field
			if (o == System.DBNull.Value)
			{
				return "NULL";
			}

			if (o == null)
			{
				return "NULL";
			}

			// A value whose text is empty becomes NULL, not false.
			if (string.IsNullOrEmpty(ConvertAdapter.ToString(o)))
			{
				return "NULL";
			}

			return ConvertBooleanToBit(ConvertAdapter.ToBoolean(o)).ToString();
		}

		/// <summary>
		/// ConvertBooleanToBit -- converts a boolean value to a integer value,
		/// for storage in the database (because SQL Server uses a BIT instead of
		/// a boolean)
		/// </summary>
		/// <param name="boolIn"></param>
		/// <returns></returns>
		public static int ConvertBooleanToBit(bool boolIn)
		{
			if (boolIn)
			{
				return 1;
			}
			return 0;
		}

		/// <summary>
		/// ConvertNullableBooleanToBit -- converts a boolean value to a integer value,
		/// for storage in the database (because SQL Server uses a BIT instead of
		/// a boolean)
		/// </summary>
		/// <param name="boolIn"></param>
		/// <returns></returns>
		public static string ConvertNullableBooleanToBit(bool? boolIn)
		{
			if (boolIn == null)
			{
				return "NULL";
			}
			return ConvertBooleanToBit((bool)boolIn).ToString();
		}
	}
}
