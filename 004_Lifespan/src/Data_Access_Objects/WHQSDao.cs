using System;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Represents the [Surveys - WHQS] table: one Welsh Housing Quality Standard assessment a
    /// property.
    /// </summary>
    public class WHQSDao
    {
        public WHQSDao()
        {
        }

        public Whqs SelectWhqs(int PropertyCode)
        {
            return SelectWhqs(PropertyCode, Utilities.CreateSqlServer());
        }

        public Whqs DataRowToWhqs(DataRow myRow)
        {
            return TransferObjectRows.FromRow<Whqs>(myRow);
        }

        /// <summary>
        /// Null when the property has no assessment.
        /// </summary>
        public Whqs SelectWhqs(int PropertyCode, SQLServer server)
        {
            DataTable results = server.GetDataTable("select * from [Surveys - WHQS] where [PropertyCode] = @property",
                new SqlParameter("@property", PropertyCode));
            return results.Rows.Count == 0 ? null : DataRowToWhqs(results.Rows[0]);
        }

        public void CreateWhqs(Whqs whqsIn, SQLServer server)
        {
            TransferObjectRows.Insert(server, "Surveys - WHQS", whqsIn, "WHQSCode");
        }

        public void UpdateWhqs(Whqs whqsIn, SQLServer server)
        {
            TransferObjectRows.Update(server, "Surveys - WHQS", whqsIn, "PropertyCode", "WHQSCode");
        }

        public void DeleteWhqs(int PropertyCode)
        {
            DeleteWhqs(PropertyCode, Utilities.CreateSqlServer());
        }

        public void DeleteWhqs(int PropertyCode, SQLServer server)
        {
            server.Execute("delete from [Surveys - WHQS] where [PropertyCode] = @property", new SqlParameter("@property", PropertyCode));
        }
    }
}
