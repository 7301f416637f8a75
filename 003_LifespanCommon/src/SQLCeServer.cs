/*
 * Runs SQL against a SQL Server Compact database over one connection, which each object keeps open
 * from its first use until it is disposed. Every public method first calls SafelyOpenConnection,
 * then builds a command on that connection and runs it, so the methods can be called in any order.
 * Results come back as a data reader, a single row, a table or a column schema. Dispose closes the
 * connection.
 */
using System;
using System.Data;
using System.Data.SqlServerCe;

namespace Lifespan.Common
{
    public class SQLCeServer : IDisposable
    {
        /// <summary>
        /// Created with the object and shared by every command; the parameterless constructor
        /// leaves its connection string unset.
        /// </summary>
        private SqlCeConnection connection = new SqlCeConnection();

        public SQLCeServer()
        {
        }

        public SQLCeServer(string ConnectionString)
        {
            this.connection.ConnectionString = ConnectionString;
        }

        private void SafelyOpenConnection()
        {
            // Opens the connection only when it is not already open, so repeated calls reuse one
            // connection.
            if (!(this.connection.State == ConnectionState.Open))
            {
                this.connection.Open();
            }
        }

        public void Execute(string sql)
        {
            SafelyOpenConnection();
            SqlCeCommand myCommand = new SqlCeCommand(sql, connection);
            myCommand.CommandTimeout = 0;
            myCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// The passed command is moved onto this object's connection, replacing any connection it
        /// had, and it takes no time limit.
        /// </summary>
        public void Execute(SqlCeCommand myCommand)
        {
            SafelyOpenConnection();
            myCommand.Connection = connection;
            myCommand.CommandTimeout = 0;
            myCommand.ExecuteNonQuery();
        }

        public SqlCeDataReader GetDataReader(string sql)
        {
            SafelyOpenConnection();
            SqlCeCommand myCommand = new SqlCeCommand(sql, this.connection);
            myCommand.CommandTimeout = 0;
            SqlCeDataReader dataObject = myCommand.ExecuteReader();
            // The reader is returned open, so the caller must close it. An empty result raises an
            // exception instead of returning an empty reader, so callers must expect that for
            // queries that can match nothing.
            if (dataObject.HasRows)
            {
                return dataObject;
            }
            else
            {
                throw new Exception("The database returned no results.");
            }
        }

        public DataRow GetDataRow(string sql)
        {
            SafelyOpenConnection();
            DataTable resultTable = new DataTable();
            SqlCeCommand myCommand = new SqlCeCommand(sql, this.connection);
            myCommand.CommandTimeout = 0;
            SqlCeDataAdapter adapter = new SqlCeDataAdapter(myCommand);
            adapter.Fill(resultTable);
            // Only the first row is returned. An empty result gives null rather than an exception,
            // unlike GetDataReader.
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
            SafelyOpenConnection();
            DataTable resultTable = new DataTable();
            SqlCeCommand myCommand = new SqlCeCommand(sql, this.connection);
            myCommand.CommandTimeout = 0;
            SqlCeDataAdapter adapter = new SqlCeDataAdapter(myCommand);
            adapter.Fill(resultTable);
            return resultTable;
        }

        public DataTable GetSchemaTable(string sql)
        {
            SafelyOpenConnection();
            SqlCeCommand myCommand = new SqlCeCommand(sql, this.connection);
            myCommand.CommandTimeout = 0;
            // KeyInfo asks the provider to include key and base-table details in the schema.
            SqlCeDataReader dr = myCommand.ExecuteReader(CommandBehavior.KeyInfo);
            DataTable objSchemaTable = dr.GetSchemaTable();
            if (objSchemaTable != null)
            {
                return objSchemaTable;
            }
            else
            {
                throw new Exception("The database returned no results.");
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
            // Only an explicit Dispose closes the connection. The finalizer path does nothing,
            // because the connection object may already have been finalized by then.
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
                            // Errors while closing are ignored so that Dispose does not throw.
                            connection.Close();
                        }
                        catch
                        {
                        }
                    }
                }
            }
        }

        ~SQLCeServer()
        {
            Dispose(false);
        }
    }
}
