/*
 * Adds and lists rows of the property attribute transmission log. The insert writes the attribute
 * code and a 0 or 1 sent flag through ExecuteAndLogError, which rethrows with the SQL. The select
 * returns every row with no filter.
 */
using System;
using Lifespan.Transfer_Objects;
using System.Text;
using System.Data.SqlClient;
using System.Data.SqlServerCe;
using Lifespan.Common;


namespace Lifespan.Data_Access_Objects
{
    public partial class PropertyAttributeDao
    {

        #region "CRUD : PropertyAttribute"



        #endregion
        #region "CRUD : PropertyAttribute - Transmission Log"

        public void CreatePropertyAttributeTransmissionLog(TransmissionLog transmissionLog, SQLServer server)
        {
            StringBuilder query = new StringBuilder();
            query.Append("INSERT INTO [Surveys - Property - Attributes - Transmission Log] (AttributeCode, Transmitted) VALUES (");
            query.Append(transmissionLog.AttributeCode).Append(",");
            // Only a Transmitted value equal to true writes 1; anything else writes 0.
            if (transmissionLog.Transmitted == true) {
                query.Append("1");
            } else {
                query.Append("0");
            }
            query.Append(")");
            server.ExecuteAndLogError(query.ToString(), SQLServer.ErrorHandlerType.RethrowWithSql);
        }

        public System.Data.DataTable SelectPropertyAttributeTransmissionLog(SQLServer server)
        {
            string query = "SELECT [AttributeCode],[Transmitted] FROM [Surveys - Property - Attributes - Transmission Log]";
            return server.GetDataTable(query);
        }

        #endregion

    }
}
