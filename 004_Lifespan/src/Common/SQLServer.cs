using System;
using System.Data;
using System.Data.SqlClient;

namespace Lifespan.Common
{
    /// <summary>
    /// This class handles simple interaction with Microsoft's SQL Server database
    /// Not to be confused with SqlAnywhere, which is used up until the development
    /// of the web application. Most other databases will need their own class
    /// </summary>
    public class SQLServer : IDisposable
    {
        /// <summary>
        /// Set only by the string constructor; the default constructor leaves it null and the
        /// connection without a connection string, so any query then fails on open.
        /// </summary>
        private string _ConnectionString;
        public string ConnectionString
        {
            get { return _ConnectionString; }
        }
        /// <summary>
        /// The open connection
        /// </summary>
        SqlConnection connection = new SqlConnection();

        /// <summary>
        /// The current transaction being performed, should it exist
        /// </summary>
        SqlTransaction transaction;
            
        /// <summary>
        /// Default constructor
        /// </summary>
        public SQLServer()
        {
        }

        /// <summary>
        /// To construct SQL server connections, you need to include a connection
        /// string for the connection, which includes the necessary login credentials
        /// and the server and database you are to access
        /// </summary>
        /// <param name="connectionString">The database connection string</param>
        public SQLServer(string connectionString)
        {
            this._ConnectionString = connectionString;
            connection.ConnectionString = connectionString;
        }
            
        // This method opens the connection, if required
        private void SafelyOpenConnection()
        {
            // Any state other than Open, including Broken, leads to Open being called.
            if(connection.State != ConnectionState.Open)
                connection.Open();
        }

        /// <summary>
        /// Execute a simple command where no return type is required
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        public void Execute(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if (transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            // Zero removes the timeout, so long report queries wait indefinitely instead of
            // failing after the 30 second default.
            cmd.CommandTimeout = 0;
            cmd.ExecuteNonQuery();
        }

        /// <summary>
        /// Execute a simple command where a scalar return is expected, hence the object type
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        /// <returns>The scalar object reference</returns>
        public object ExecuteScalar(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if (transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            // This command keeps the default 30 second timeout, unlike the other query methods,
            // and returns null when the query yields no rows.
            return cmd.ExecuteScalar();
        }

        /// <summary>
        /// Return a reader type object for the query
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        /// <returns>A reader object that can be used to iterate through queryresults</returns>
        public SqlDataReader GetDataReader(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if(transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            cmd.CommandTimeout = 0;
            // The reader is not wrapped in using; the caller owns it and must close it to free the
            // shared connection.
            return cmd.ExecuteReader();
        }


        /// <summary>
        /// Presume that only one row will be returned in the query, return the row
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        /// <returns>A data row containing the first row of the query results</returns>
        public DataRow GetDataRow(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if (transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            cmd.CommandTimeout = 0;
            SqlDataAdapter sda = new SqlDataAdapter(cmd);

            DataTable dt = new DataTable();
            sda.Fill(dt);

            // An empty result gives null rather than an exception, so callers must test for null
            // before reading columns.
            return (dt.Rows.Count <= 0) ? null : dt.Rows[0];
        }


        /// <summary>
        /// Fill an entire data table for the results of the query
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        /// <returns>A data table whose schema is sufficient for all returned data</returns>
        public DataTable GetDataTable(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if (transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            cmd.CommandTimeout = 0;
            SqlDataAdapter sda = new SqlDataAdapter(cmd);

            DataTable dt = new DataTable();
            sda.Fill(dt);

            return dt;
        }


        /// <summary>
        /// Fill an entire data table for the results of the query, classifying how
        /// the data are presented in the schema table.
        /// </summary>
        /// <param name="sql">The database query to execute</param>
        /// <returns>A data table whose schema is sufficient for all returned data AND which details the properties of each column data read type</returns>
        public DataTable GetSchemaTable(string sql)
        {
            SafelyOpenConnection();

            SqlCommand cmd;
            if (transaction != null)
                cmd = new SqlCommand(sql, connection, transaction);
            else
                cmd = new SqlCommand(sql, connection);

            cmd.CommandTimeout = 0;
            DataTable dtSchema = null;
            // KeyInfo makes the schema table include key and base table details for each column,
            // not only names and types.
            using (SqlDataReader dr = cmd.ExecuteReader(CommandBehavior.KeyInfo))
            {
                dtSchema = dr.GetSchemaTable();
            }         

            // GetSchemaTable returns null when the command produces no result set, such as a plain
            // update.
            if (dtSchema != null)
                return dtSchema;
            else
                throw new Exception("The database returned no results.");
        }

        /// <summary>
        /// Open a new transaction for the database
        /// </summary>
        public void BeginTransaction()
        {
            SafelyOpenConnection();

            // Only one transaction is tracked; calling this again overwrites the field, and
            // SqlClient does not support parallel transactions on one connection.
            transaction = connection.BeginTransaction();
        }


        /// <summary>
        /// Commit an open transaction, denoted by the query submission made between
        /// the BeginTransaction method above, and this method
        /// </summary>
        public void CommitTransaction()
        {
            if(transaction == null)
                throw new Exception("The transaction must be started before attempting to Commit.");

            // The field is not cleared after commit, so later commands still pass the finished
            // transaction and the test above does not catch a second commit.
            transaction.Commit();
        }

        /// <summary>
        /// Rollback an open transaction
        /// </summary>
        public void RollbackTransaction()
        {
            // Rollback is skipped when there is no transaction or its connection has gone, so it
            // can be called from error handling without raising a new exception.
            if (transaction != null && transaction.Connection != null && transaction.Connection.State != ConnectionState.Closed)
                transaction.Rollback();
        }

        #region IDisposable Members
        /// <summary>
        /// Proper dispose(Cuz yah boo) this class
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }


        /// <summary>
        /// Handle the dirty work, closing connections, etc, etc
        /// </summary>
        /// <param name="disposing">Use the suppress finaliser call if this is set to true</param>
        protected virtual void Dispose(bool disposing)
        {
            // Managed objects are touched only when disposing; from the finaliser the connection
            // may already have been finalised.
            if (disposing)
            {
                if (connection != null && connection.State != ConnectionState.Closed)
                    try
                    {
                        // Closing rolls back any uncommitted transaction on the server side;
                        // errors here are swallowed so disposal never throws.
                        connection.Close();
                    }
                    catch
                    {
                    }
            }
        }


        /// <summary>
        /// Dispose this object with extreme prejudice
        /// </summary>
        ~SQLServer()
        {
            Dispose(false);
        }
        #endregion
    }
}
