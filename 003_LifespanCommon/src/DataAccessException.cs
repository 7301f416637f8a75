/*
 * An exception that carries the SQL text of a failed statement along with the error that caused
 * it, so both appear in its message and in ToString. SQLServer.ExecuteAndLogError raises it with
 * the SQL and the caught exception.
 */
using System;

namespace Lifespan.Common
{
    public class DataAccessException : Exception
    {
        public string Sql;
        /// <summary>
        /// This field hides Exception.InnerException. Every constructor calls base() with no inner
        /// error, so code that reads the property through an Exception reference sees null.
        /// </summary>
        public Exception InnerException;

        public DataAccessException()
            : base()
        {
        }

        public DataAccessException(string sqlIn)
            : base()
        {
            Sql = sqlIn;
        }

        public DataAccessException(string sqlIn, Exception InnerException)
            : base()
        {
            this.Sql = sqlIn;
            this.InnerException = InnerException;
        }

        public override string Message
        {
            get
            {
                // InnerException is not set by the first two constructors, so its message may be
                // empty here.
                return "Inner Exception: \"" + (InnerException == null ? "" : InnerException.Message) + "\"\r\nSQL Print:" + System.Environment.NewLine + "\"" + Sql + "\"";
            }
        }

        public override string ToString()
        {
            return base.ToString() + System.Environment.NewLine + "SQL Print:" + System.Environment.NewLine + "\"" + Sql + "\"";
        }

        /// <summary>
        /// Lets the exception be used wherever a string is expected, giving the full ToString text.
        /// </summary>
        public static implicit operator string(DataAccessException ex)
        {
            return ex.ToString();
        }
    }
}
