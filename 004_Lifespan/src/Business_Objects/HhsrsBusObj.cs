/*
 * Fills in default scores and compliance flags on an Hhsrs transfer object from a risk lookup
 * table the caller supplies. The constructor stores the object.
 * CompleteScoresAndComplianceFromLookup then saves the table and runs each risk criterion through
 * SetDefaultCriteriaScoreAndCompliance, which writes its results straight into the object's own
 * score and compliance fields by reference. The same object is returned, changed in place.
 */
using System.Data;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    class HhsrsBusObj
    {
        private Lifespan.Transfer_Objects.Hhsrs hhsrs;
        /// <summary>
        /// Set only by CompleteScoresAndComplianceFromLookup and read by
        /// SetDefaultCriteriaScoreAndCompliance, so it stays null until that method runs.
        /// </summary>
        private DataTable RiskLookupTable;
        private SQLServer server = Core.Utilities.CreateSqlServer();
        public HhsrsBusObj(Lifespan.Transfer_Objects.Hhsrs hhsrsIn)
        {
            this.hhsrs = hhsrsIn;
        }

        public Lifespan.Transfer_Objects.Hhsrs CompleteScoresAndComplianceFromLookup(DataTable RiskLookupTableIn)
        {
            // Must be stored before the calls below, because each of them filters this table.
            this.RiskLookupTable = RiskLookupTableIn;

            // Each call passes one criterion's risk text and refs to its matching score and
            // compliance fields. The fields are paired only by their names, so a new criterion
            // needs its own line here that uses all three fields with the same prefix.
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_1Risk, ref hhsrs.R1_1Score, ref hhsrs.R1_1Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_2Risk, ref hhsrs.R1_2Score, ref hhsrs.R1_2Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_3Risk, ref hhsrs.R1_3Score, ref hhsrs.R1_3Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_4Risk, ref hhsrs.R1_4Score, ref hhsrs.R1_4Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_5Risk, ref hhsrs.R1_5Score, ref hhsrs.R1_5Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_6Risk, ref hhsrs.R1_6Score, ref hhsrs.R1_6Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_7Risk, ref hhsrs.R1_7Score, ref hhsrs.R1_7Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_8Risk, ref hhsrs.R1_8Score, ref hhsrs.R1_8Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_9Risk, ref hhsrs.R1_9Score, ref hhsrs.R1_9Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R1_10Risk, ref hhsrs.R1_10Score, ref hhsrs.R1_10Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R2_1Risk, ref hhsrs.R2_1Score, ref hhsrs.R2_1Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R2_2Risk, ref hhsrs.R2_2Score, ref hhsrs.R2_2Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R2_3Risk, ref hhsrs.R2_3Score, ref hhsrs.R2_3Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R2_4Risk, ref hhsrs.R2_4Score, ref hhsrs.R2_4Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R3_1Risk, ref hhsrs.R3_1Score, ref hhsrs.R3_1Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R3_2Risk, ref hhsrs.R3_2Score, ref hhsrs.R3_2Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R3_3Risk, ref hhsrs.R3_3Score, ref hhsrs.R3_3Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R3_4Risk, ref hhsrs.R3_4Score, ref hhsrs.R3_4Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_1Risk, ref hhsrs.R4_1Score, ref hhsrs.R4_1Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_2Risk, ref hhsrs.R4_2Score, ref hhsrs.R4_2Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_3Risk, ref hhsrs.R4_3Score, ref hhsrs.R4_3Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_4Risk, ref hhsrs.R4_4Score, ref hhsrs.R4_4Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_5Risk, ref hhsrs.R4_5Score, ref hhsrs.R4_5Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_6Risk, ref hhsrs.R4_6Score, ref hhsrs.R4_6Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_7Risk, ref hhsrs.R4_7Score, ref hhsrs.R4_7Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_8Risk, ref hhsrs.R4_8Score, ref hhsrs.R4_8Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_9Risk, ref hhsrs.R4_9Score, ref hhsrs.R4_9Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_10Risk, ref hhsrs.R4_10Score, ref hhsrs.R4_10Compliant);
            SetDefaultCriteriaScoreAndCompliance(hhsrs.R4_11Risk, ref hhsrs.R4_11Score, ref hhsrs.R4_11Compliant);


            return hhsrs;
	    }

        /// <summary>
        /// The score comes from the DefaultScore column of the first row whose Risk equals the risk
        /// text. When no row matches, the score keeps whatever value it already had. Compliance
        /// depends only on the risk text, not on the table.
        /// </summary>
        private void SetDefaultCriteriaScoreAndCompliance(string risk, ref int score, ref bool compliant)
        {
            // The risk text sits inside single quotes in the filter expression, so it goes through
            // SafeSqlLiteral before it is joined into the filter.
            DataRow[] SelectedSetOfRows = RiskLookupTable.Select("[Risk] = '" + SqlHelpers.SafeSqlLiteral(risk) + "'");
            if (SelectedSetOfRows.Length > 0) score = ConvertAdapter.ToInt32(SelectedSetOfRows[0]["DefaultScore"].ToString());
            // This is an exact, case-sensitive match: "5 - Severe" gives false, and any other
            // text, including null, gives true. For example, a risk of "5 - Severe" whose row has
            // DefaultScore 10 ends with score 10 and compliant false.
            compliant = (risk != "5 - Severe");
        }
    }
}
