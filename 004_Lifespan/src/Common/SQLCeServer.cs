/*
 * Runs SQL against a SQL Server Compact database through one connection per instance, created with
 * the object and reused by every call. Each public query or execute method first opens that
 * connection if it is not already open, so callers need no explicit open step. Results come back
 * as a live data reader, a filled table, a single row or a schema table. The connection stays open
 * between calls until Dispose closes it.
 */
using System.Data;
using System.Data.SqlServerCe;
using System;

namespace Lifespan.Common
{
    public class SQLCeServer
    {
        private SqlCeConnection connection = new SqlCeConnection();

        public SQLCeServer()
        {
        }

        public SQLCeServer(string ConnectionString)
        {
            // Stored only; the connection is first opened by whichever query method runs first.
            connection.ConnectionString = ConnectionString;
        }

        /// <summary>
        /// Checks only for the Open state, so a connection in any other state is passed to Open.
        /// </summary>
        private void SafelyOpenConnection()
        {
            //Make sure the connection is open
            if (connection.State != ConnectionState.Open)
                connection.Open();
        }

        public void Execute(string sql)
        {
            SafelyOpenConnection();
            //Exeute the actual sql
            SqlCeCommand myCommand = new SqlCeCommand(sql, connection) { CommandTimeout = 0 };
            myCommand.ExecuteNonQuery();
        }

        /// <summary>
        /// The caller's command is rebound to this instance's connection, replacing any connection
        /// it already had.
        /// </summary>
        public void Execute(SqlCeCommand myCommand)
        {
            SafelyOpenConnection();
            //Exeute the actual sql
            myCommand.Connection = connection;
            myCommand.CommandTimeout = 0;
            myCommand.ExecuteNonQuery();
        }

        public SqlCeDataReader GetDataReader(string sql)
        {
            SafelyOpenConnection();
            SqlCeCommand myCommand = new SqlCeCommand(sql, connection) { CommandTimeout = 0 };
            // The reader is returned open on the shared connection, so the caller must close it.
            SqlCeDataReader returnMe = myCommand.ExecuteReader();
            // An empty result set is treated as an error rather than returned as an empty reader.
            if (returnMe.HasRows)
                return returnMe;
            else
                throw new Exception("The database returned no results.");
        }

        public DataRow GetDataRow(string sql)
        {
            SafelyOpenConnection();
            //Dataset as a return vehicle
            DataTable myDataTable = new DataTable();
            //Get the data
            SqlCeCommand myCommand = new SqlCeCommand(sql, connection);
            myCommand.CommandTimeout = 0;
            SqlCeDataAdapter myAdapter = new SqlCeDataAdapter(myCommand);
            myAdapter.Fill(myDataTable);

            // An empty result gives null rather than an exception, unlike GetDataReader.
            if (myDataTable.Rows.Count != 0)
                return myDataTable.Rows[0];
            else
                return null;
        }


        public DataTable GetDataTable(string sql)
        {
            SafelyOpenConnection();
            //Dataset as a return vehicle
            DataTable myDataTable = new DataTable();
            //Get the data
            SqlCeCommand myCommand = new SqlCeCommand(sql, connection);
            myCommand.CommandTimeout = 0;
            SqlCeDataAdapter myAdapter = new SqlCeDataAdapter(myCommand);
            myAdapter.Fill(myDataTable);
            // An empty result gives an empty table, not null.
            return myDataTable;
        }

        public DataTable GetSchemaTable(string sql)
        {
            SafelyOpenConnection();
            SqlCeCommand command = new SqlCeCommand(sql, connection);
            command.CommandTimeout = 0;
            // KeyInfo asks the provider to include key and base-table column details in the schema
            // table.
            SqlCeDataReader reader = command.ExecuteReader(CommandBehavior.KeyInfo);
            DataTable schematable = reader.GetSchemaTable();
            if (schematable != null)
                return schematable;
            else
                throw new Exception("The database returned no results.");
        }

        #region Dispose
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // Only the explicit Dispose path closes the connection; the finalizer passes false and
            // leaves it alone.
            if (disposing && connection != null && connection.State != ConnectionState.Closed)
            {
                try
                {
                    // Any failure while closing is swallowed, so Dispose does not throw from here.
                    connection.Close();
                }
                catch
                {
                }
            }
        }

        ~SQLCeServer()
        {
            Dispose(false);
        }
        #endregion

    }
}
