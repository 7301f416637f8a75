using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Represents the [Surveys - Decent Homes 2] table (the current assessment of each property) or,
    /// when made with DecentHomesTable.DecentHomesHistory, [Surveys - Decent Homes 2 - History]
    /// (the assessment as last received from a survey).
    /// </summary>
    public class DecentHomesDao
    {
        public enum DecentHomesTable
        {
            DecentHomes,
            DecentHomesHistory
        }

        private readonly string table;

        public DecentHomesDao() : this(DecentHomesTable.DecentHomes)
        {
        }

        public DecentHomesDao(DecentHomesTable decentHomesTable)
        {
            this.table = decentHomesTable == DecentHomesTable.DecentHomesHistory
                ? "Surveys - Decent Homes 2 - History" : "Surveys - Decent Homes 2";
        }

        /// <summary>
        /// Null when the property has no assessment.
        /// </summary>
        public DecentHomes SelectDecentHomes(int PropertyCode, SQLServer server)
        {
            DataTable results = server.GetDataTable("select * from [" + table + "] where [PropertyCode] = @property",
                new SqlParameter("@property", PropertyCode));
            return results.Rows.Count == 0 ? null : TransferObjectRows.FromRow<DecentHomes>(results.Rows[0]);
        }

        public void CreateDecentHomes(DecentHomes decenthomesIn, SQLServer server)
        {
            TransferObjectRows.Insert(server, table, decenthomesIn, "DHCode");
        }

        public void UpdateDecentHomes(DecentHomes decenthomesIn, SQLServer server)
        {
            TransferObjectRows.Update(server, table, decenthomesIn, "PropertyCode", "DHCode");
        }

        public void DeleteDecentHomes(int PropertyCode, SQLServer server)
        {
            server.Execute("delete from [" + table + "] where [PropertyCode] = @property", new SqlParameter("@property", PropertyCode));
        }

        /// <summary>
        /// The column of [Decent Homes 2 - Ages] that holds the lifetimes of one dwelling type:
        /// Life1 houses and bungalows, Life2 flats below 6 storeys, Life3 the other flats.
        /// </summary>
        public static string LifeColumn(string DwellingType)
        {
            if (DwellingType == "House or Bungalow") return "Life1";
            if (DwellingType == "Flat (Less than 6 Storeys)") return "Life2";
            return "Life3";
        }

        /// <summary>
        /// The lifetime in years of one state-of-repair component (DH2Key1..11, DH2Other1..3) in one
        /// dwelling type; -1 when the table gives none (not applicable to that dwelling type).
        /// </summary>
        public int GetDecentHomesLifetime(string DwellingType, string FieldName, SQLServer server)
        {
            DataTable results = server.GetDataTable("select [" + LifeColumn(DwellingType) + "] from [Decent Homes 2 - Ages] where [FieldName] = @field",
                new SqlParameter("@field", FieldName));
            int lifetime;
            if (results.Rows.Count == 0 || !int.TryParse(ConvertAdapter.ToString(results.Rows[0][0]), out lifetime)) return -1;
            return lifetime;
        }

        /// <summary>
        /// The ages a component can be given: 0 up to its lifetime in years, then "Old" (past its
        /// lifetime), then "Not Applicable" when asked for.
        /// </summary>
        public object[] GetDecentHomesAgeList(string DwellingType, string FieldName, bool ShowNotApplicable)
        {
            ArrayList ages = new ArrayList();
            int lifetime;
            using (SQLServer server = Lifespan.Core.Utilities.CreateSqlServer())
            {
                lifetime = GetDecentHomesLifetime(DwellingType, FieldName, server);
            }
            for (int age = 0; age <= lifetime; age++)
            {
                ages.Add(age.ToString());
            }
            ages.Add("Old");
            if (ShowNotApplicable) ages.Add("Not Applicable");
            return ages.ToArray();
        }
    }
}
