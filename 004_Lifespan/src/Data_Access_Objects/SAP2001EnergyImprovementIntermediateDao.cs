/*
 * Reads and writes the improved intermediate SAP 2001 row of an energy survey by survey code, with
 * TransferObjectRows matching the object's public fields to the table's columns by name.
 */
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// DataAccess class for the improved intermediate SAP 2001 figures of an energy survey.
    /// </summary>
    public class SAP2001EnergyImprovementIntermediateDao
    {
        const string Table = "Surveys - Energy Survey - Improvements Intermediate";

        public SAP2001EnergyImprovementIntermediate SelectSAP2001EnergyImprovementIntermediate(int EnergyCode, SQLServer server)
        {
            DataTable table = server.GetDataTable("select * from [" + Table + "] where [EnergyCode] = @EnergyCode", new SqlParameter("@EnergyCode", EnergyCode));
            // Only the first matching row is mapped; with no match the result is null, so callers
            // must check before use.
            return table.Rows.Count == 0 ? null : TransferObjectRows.FromRow<SAP2001EnergyImprovementIntermediate>(table.Rows[0]);
        }

        public void CreateSAP2001EnergyImprovementIntermediate(SAP2001EnergyImprovementIntermediate sap2001EnergyImprovementIntermediateIn, SQLServer server)
        {
            // No column names are left out here, so every field that matches a column is inserted.
            TransferObjectRows.Insert(server, Table, sap2001EnergyImprovementIntermediateIn);
        }
    }
}
