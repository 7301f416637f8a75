using System;

namespace Lifespan.Common
{
	/// <summary>
	/// Exception that carries the SQL text of the failed statement, so logs show the query beside
	/// the cause.
	/// </summary>
	public class DataAccessException : Exception
	{
		public string Sql;
		/// <summary>
		/// This public field is declared on this class. The Message and ToString members here read
		/// it, not the base class property. Only the two-argument constructor sets it.
		/// </summary>
		public Exception InnerException;

		/// <summary>
		/// Constructs DataAccessException without sql statement.
		/// </summary>
		public DataAccessException()
		{
		}

		/// <summary>
		/// Construct DataAccessException with sql statement.
		/// </summary>
		/// <param name="sqlIn"></param>
		public DataAccessException(string sqlIn)
		{
			Sql = sqlIn;	
		}

		/// <summary>
		/// Construct DataAccessException with sql statement and an inner exception.
		/// </summary>
		/// <param name="sqlIn"></param>
		/// <param name="InnerException"></param>
		public DataAccessException(string sqlIn, Exception InnerException)
		{
			Sql =  sqlIn;
			this.InnerException =  InnerException;
		}

		/// <summary>
		/// With no inner exception, an empty quoted string is printed. Sql may be null and then
		/// prints as empty quotes.
		/// </summary>
		public override string Message {
			get {
				string innerMessage = this.InnerException != null ? this.InnerException.Message : "";
				return "Inner Exception: \"" + innerMessage + "\"\r\n" + "SQL Print:" + Environment.NewLine + "\"" + Sql + "\"";
			}
		}

		public override string ToString()
		{
			return base.ToString() + Environment.NewLine + "SQL Print:" + Environment.NewLine + "\"" + Sql + "\"";
		}

		/// <summary>
		/// Lets the exception be passed where a string is expected. A null reference here throws on
		/// ToString.
		/// </summary>
		public static implicit operator string(DataAccessException ex)
		{
			return ex.ToString();
		}

	}
}
