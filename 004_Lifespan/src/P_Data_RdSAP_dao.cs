#region Imported Types

using Lifespan.Common;
using System;

#endregion

namespace Lifespan {
    #region RdSap2009LhDao Class

    /// <summary>Data Access object for class RdSap2009LhDao</summary>
    /// <remarks>THIS CODE IS GENERATED USING Turbo Sight</remarks>
    public partial class RdSap2009LhDao {
        // Methods ======================================

        #region DeleteRdSap2009Lh Method

        /// <summary>Delete RdSAP data</summary>
        /// <param name="PropertyCode">Properties code</param>
        /// <param name="server">SQLServer object</param>
        public void DeleteRdSap2009Lh(int PropertyCode, SQLServer server) {
            // Deletes every row for the property in one statement; when no row matches the
            // statement still runs and nothing is removed. The code is concatenated as an integer,
            // so only digits reach the SQL text.
            string strSql = "delete from [P_Data_RdSAP]" + 
                                " where [PropertyCode] = " + PropertyCode + ";";
            // Any failure is rethrown as DataAccessException carrying the SQL text, so callers see
            // which statement failed.
            try { server.Execute(strSql); }
            catch (Exception exception) { throw new DataAccessException(strSql, exception); }
        }

        #endregion
    }

    #endregion
}
