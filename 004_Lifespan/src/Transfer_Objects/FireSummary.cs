/*
 * Holds the fire summary of one property as plain fields: mostly free text, one required flag and
 * three nullable assessment dates. Clone is its only behaviour.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Fire - Summary2]: the fire summary of a property.
    /// </summary>
    public class FireSummary : ICloneable
    {
        public int FireSummaryCode;
        public int PropertyCode;
        public bool IsFireAssessmentRequired;
        public string ReasonNotRequired;
        public string ResponsiblePerson;
        public string AssessorName;
        public DateTime? OriginalAssessmentDate;
        public DateTime? LastAssessmentDate;
        public DateTime? NextReviewDate;
        public string PropertyDescription;
        public string OccupantsAtRisk;
        public string RecordedFireIncidents;
        public string EnforcingAuthority;
        public string OutstandingNotices;
        public string IgnitionSources;
        public string FuelSources;
        public string OxygenSources;
        public string LikelihoodOfFire;
        public string LikelihoodAdditionalComments;
        public string DetectionAndWarning;
        public string FireFighting;
        public string EscapeRoutes;
        public string Lighting;
        public string SignsAndNotices;
        public string Maintenance;
        public string FireSafetyManager;
        public string CompetentPerson;
        public string FireSafetyArrangements;
        public string LikelyConsequence;
        public string LikelyConsequenceAdditionalComments;
        public string FireRisk;
        public string FireRiskAdditionalComments;
        public string ExternalAreas;

        public object Clone()
        {
            // A member-wise copy. Every field is a bool, an int, a string or a nullable date, so
            // reassigning a field of the copy leaves the original as it was. There is no Equals
            // override here, unlike the assessment classes, so two summaries compare equal only
            // when they are the same object.
            return this.MemberwiseClone();
        }
    }
}
