/*
 * Loads one row of the [WHQS - COSTS] table, picked by its AttributeFieldName, and maps it into a
 * WHQSCost, or null when no row matches. Callers may pass a SQLServer or let the one-argument
 * overload create one through Utilities.CreateSqlServer. Query failures are wrapped in a
 * DataAccessException that carries the SQL text.
 */
#region

using static Lifespan.Business_Objects.WhqsBusObj;
using Lifespan.Common;
using Lifespan.Core;

#endregion

namespace Lifespan.Data_Access_Objects
{
    public class WHQSCostDao
    {

        #region Constructors

        public WHQSCostDao()
        {
        }

        #endregion

        #region Select

        #region WHQS Cost

        public WHQSCost SelectWHQSCost(string AttributeFieldName)
        {
            return SelectWHQSCost(AttributeFieldName, Utilities.CreateSqlServer());
        }

        public WHQSCost SelectWHQSCost(string AttributeFieldName, SQLServer server)
        {
            // Fixed workaround where table require for WHQS - Value Adding is different from the one needed for WHQS - Costs
            if (AttributeFieldName == "R2_7a")
            {
                // As a result "R2_7a" and "R3_10a" read the same cost rows as "R2_7" and "R3_10",
                // and every other name is used as given.
                AttributeFieldName = "R2_7";
            }
            if (AttributeFieldName == "R3_10a")
            {
                AttributeFieldName = "R3_10";
            }
            // Declared outside the try so the catch can put the SQL into the DataAccessException.
            string sqlString = "";

            try
            {
                sqlString = "Select * from [WHQS - COSTS] where AttributeFieldName = '" + SqlHelpers.SafeSqlLiteral(AttributeFieldName) + "'";
                return DataRowToWHQSCost(server.GetDataRow(sqlString));
            }
            catch (System.Exception e)
            {
                throw new DataAccessException(sqlString, e);
            }
        }


        #endregion

        #endregion

        #region Data Row to Business Object

        /// <summary>
        /// A null row gives a null result, which is how a missing attribute reaches the caller;
        /// MenuOrder1 and MenuOrder2 are read as 16-bit integers and Cost as a double.
        /// </summary>
        public WHQSCost DataRowToWHQSCost(System.Data.DataRow dr)
        {
            WHQSCost bo = null;
            if (dr != null)
            {

                bo = new WHQSCost();
                bo.Attribute = ConvertAdapter.ToString(dr["Attribute"]);
                bo.AttributeCode = ConvertAdapter.ToInt32(dr["AttributeCode"]);
                bo.AttributeFieldName = ConvertAdapter.ToString(dr["AttributeFieldName"]);
                bo.Cost = ConvertAdapter.ToDouble(dr["Cost"]);
                bo.CostFieldName = ConvertAdapter.ToString(dr["CostFieldName"]);
                bo.Description = ConvertAdapter.ToString(dr["Description"]);
                bo.Group = ConvertAdapter.ToString(dr["Group"]);
                bo.MenuOrder1 = ConvertAdapter.ToInt16(dr["MenuOrder1"]);
                bo.MenuOrder2 = ConvertAdapter.ToInt16(dr["MenuOrder2"]);
                bo.SubGroup = ConvertAdapter.ToString(dr["SubGroup"]);
                bo.TotalCostFieldName = ConvertAdapter.ToString(dr["TotalCostFieldName"]);
            }
            return bo;
        }
        #endregion
    }
}
