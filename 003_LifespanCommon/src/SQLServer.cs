/*
 * Runs SQL against SQL Server over one connection per object, which is opened on first use and
 * kept open until Dispose. Each query method builds a fresh command on that connection. Once
 * BeginTransaction has set a transaction, every command built afterwards is attached to it.
 * Parameters can be passed straight to the params overloads, or gathered on the Command property
 * for the next Execute(string) to use. ExecuteAndLogError wraps ExecuteScalar: it logs failures
 * and rethrows them as a DataAccessException.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace Lifespan.Common
{
    public class SQLServer : IDisposable
    {
        /// <summary>
        /// Kept only for the ConnectionString property; the connection holds its own copy.
        /// </summary>
        private string _ConnectionString;
        public string ConnectionString
        {
            get
            {
                return this._ConnectionString;
            }
        }

        private SqlConnection connection = new SqlConnection();
        /// <summary>
        /// Set by BeginTransaction and not cleared anywhere in this class; every command built
        /// after that point is attached to it.
        /// </summary>
        private SqlTransaction transaction;

        public SQLServer()
        {
        }

        public SQLServer(string connectionString)
        {
            this._ConnectionString = connectionString;
            this.connection.ConnectionString = connectionString;
        }

        private void SafelyOpenConnection()
        {
            if (!(this.connection.State == ConnectionState.Open))
            {
                this.connection.Open();
            }
        }

        /// <summary>
        /// Parameters added to Command go with the next Execute(sql).
        /// </summary>
        private SqlCommand command;
        public SqlCommand Command
        {
            // Created on first access, so reading the property always gives a command that is
            // ready to take parameters. Only Execute(string) uses it and resets it; the other
            // methods leave its parameters waiting.
            get { return command ?? (command = new SqlCommand()); }
        }

        public enum ErrorHandlerType { RethrowWithSql }

        /// <summary>
        /// Runs the SQL and returns the first column of the first row. A failure is written to the
        /// trace log and thrown again as a DataAccessException that carries the SQL.
        /// </summary>
        public object ExecuteAndLogError(string sql, ErrorHandlerType errorHandler)
        {
            try
            {
                return this.ExecuteScalar(sql);
            }
            catch (Exception ex)
            {
                // The message and the SQL go to the trace listeners before the rethrow, and the
                // original exception is kept as the new exception's inner error.
                System.Diagnostics.Trace.TraceError(ex.Message + Environment.NewLine + sql);
                throw new DataAccessException(sql, ex);
            }
        }

        public void Execute(string sql)
        {
            if (command != null)
            {
                // A SqlParameter can belong to only one parameter collection. The parameters are
                // therefore copied out and the collection cleared before they are added to the new
                // command.
                SqlParameter[] parameters = new SqlParameter[command.Parameters.Count];
                command.Parameters.CopyTo(parameters, 0);
                command.Parameters.Clear();
                // Dropping the command means the next access to Command starts an empty one, so
                // these parameters do not carry over into a later statement.
                command = null;
                // Runs through the params overload, which also joins the current transaction.
                this.Execute(sql, parameters);
                return;
            }
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            // For SqlClient commands, 0 means no time limit.
            myCommand.CommandTimeout = 0;
            myCommand.ExecuteNonQuery();
        }

        public object ExecuteScalar(string sql)
        {
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            // No CommandTimeout is set here, so the SqlClient default of 30 seconds applies,
            // unlike in the other query methods.
            return myCommand.ExecuteScalar();
        }

        public SqlDataReader GetDataReader(string sql)
        {
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            myCommand.CommandTimeout = 0;
            // The reader stays open on the shared connection. Close it before running another
            // command on this object, unless the connection string enables multiple active result
            // sets.
            return myCommand.ExecuteReader();
        }

        public DataRow GetDataRow(string sql)
        {
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            DataTable resultTable = new DataTable();
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            myCommand.CommandTimeout = 0;
            // Fill runs the command and loads all the results. Only the first row is returned, and
            // an empty result gives null.
            SqlDataAdapter adapter = new SqlDataAdapter(myCommand);
            adapter.Fill(resultTable);
            if (resultTable.Rows.Count != 0)
            {
                return resultTable.Rows[0];
            }
            else
            {
                return null;
            }
        }

        public DataTable GetDataTable(string sql)
        {
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            DataTable resultTable = new DataTable();
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            myCommand.CommandTimeout = 0;
            SqlDataAdapter adapter = new SqlDataAdapter(myCommand);
            adapter.Fill(resultTable);
            return resultTable;
        }

        public DataTable GetSchemaTable(string sql)
        {
            this.SafelyOpenConnection();
            SqlCommand myCommand;
            if (transaction != null)
            {
                myCommand = new SqlCommand(sql, this.connection, transaction);
            }
            else
            {
                myCommand = new SqlCommand(sql, this.connection);
            }
            myCommand.CommandTimeout = 0;
            DataTable objSchemaTable = null;
            // The reader is disposed as soon as the schema is read, which frees the connection for
            // the next command.
            using (SqlDataReader dr = myCommand.ExecuteReader(CommandBehavior.KeyInfo))
            {
                objSchemaTable = dr.GetSchemaTable();
            }
            if (objSchemaTable != null)
            {
                return objSchemaTable;
            }
            else
            {
                throw new Exception("The database returned no results.");
            }
        }

        /// <summary>
        /// Forms of Execute, ExecuteScalar and GetDataTable for SQL that takes its values as
        /// parameters (@name); they join the current transaction like the others.
        /// </summary>
        private SqlCommand CreateCommand(string sql, SqlParameter[] parameters)
        {
            this.SafelyOpenConnection();
            // A null transaction is allowed here and leaves the command outside any transaction.
            SqlCommand myCommand = new SqlCommand(sql, this.connection, transaction);
            myCommand.CommandTimeout = 0;
            // AddRange throws if any parameter already belongs to another command's collection, so
            // each SqlParameter can go to only one call.
            myCommand.Parameters.AddRange(parameters);
            return myCommand;
        }

        public void Execute(string sql, params SqlParameter[] parameters)
        {
            this.CreateCommand(sql, parameters).ExecuteNonQuery();
        }

        public object ExecuteScalar(string sql, params SqlParameter[] parameters)
        {
            return this.CreateCommand(sql, parameters).ExecuteScalar();
        }

        public DataTable GetDataTable(string sql, params SqlParameter[] parameters)
        {
            DataTable resultTable = new DataTable();
            new SqlDataAdapter(this.CreateCommand(sql, parameters)).Fill(resultTable);
            return resultTable;
        }

        public void BeginTransaction()
        {
            this.SafelyOpenConnection();
            // The connection is opened first because SqlConnection.BeginTransaction needs an open
            // connection.
            transaction = this.connection.BeginTransaction();
        }

        public void CommitTransaction()
        {
            if (transaction == null)
            {
                throw new Exception("The transaction must be started before attempting to Commit.");
            }

            transaction.Commit();
        }

        public void RollbackTransaction()
        {
            if (transaction != null)
            {

                // After Commit or Rollback, SqlTransaction.Connection is null. A rollback after a
                // commit therefore does nothing and does not throw, and a missing transaction is
                // also ignored.
                if (transaction.Connection != null)
                {

                    if (transaction.Connection.State != ConnectionState.Closed)
                        transaction.Rollback();

                }

            }

        }

        public void Dispose()
        {
            Dispose(true);
            // Take this object off the finalization queue
            // and prevent finalization code for this object
            // from executing a second time.
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // Only an explicit Dispose closes the connection, and closing it also rolls back any
            // uncommitted transaction on that connection.
            if (disposing)
            {
                // If disposing equals true, dispose all managed 
                // and unmanaged resources.
                if (connection != null)
                {
                    if (connection.State != ConnectionState.Closed)
                    {
                        try
                        {
                            connection.Close();
                        }
                        catch
                        {
                        }
                    }
                }
            }
        }

        ~SQLServer()
        {
            Dispose(false);
        }
    }
}
