using System.Data.SqlClient;

namespace Lifespan
{
    public partial class SAP2005
    {
        /// <summary>
        /// The statement that adds the record as a new Data Reduced row, built by the same field
        /// formatters as the form's append.
        /// </summary>
        public string CreateSAP2005DataReduced_SQL(SAP2005DataReduced sap2005datareducedIn)
        {
            return "insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] (" + FormatReducedEnergyFieldNames() + ") values (" + FormatReducedEnergyFieldValues(sap2005datareducedIn) + ")";
        }

        /// <summary>
        /// Reads the version and date of the boiler efficiency tables in use. As with the other
        /// version readers, the outputs change only when a row is found.
        /// </summary>
        public static bool GetBoilerDatabaseVersion(ref string strBoilerDatabaseVersion, ref object objBoilerDatabaseDate)
        {
            SqlDataReader dr = null;
            SAP2005SqlInterface si = new SAP2005SqlInterface();
            bool isOK = si.sqlOpenDR(ref dr, "983 RdSAP2005-SAP - Boiler Database Information", "", "", "", 0);
            if (isOK)
            {
                strBoilerDatabaseVersion = dr["BoilerDatabaseVersion"].ToString();
                objBoilerDatabaseDate = dr["BoilerDatabaseDate"];
            }
            si.sqlCloseDR(ref dr);

            return isOK;
        }

        public static bool GetBoilerDatabaseVersion(ref string strBoilerDatabaseVersion, ref string strBoilerDatabaseDate)
        {
            object objDate = null;
            bool isOK = GetBoilerDatabaseVersion(ref strBoilerDatabaseVersion, ref objDate);
            if (isOK)
            {
                strBoilerDatabaseDate = Common.ConvertAdapter.ToNullableDateTime(objDate)?.ToShortDateString() ?? "";
            }
            return isOK;
        }
    }
}
