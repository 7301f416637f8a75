/*
 * Holds one water risk assessment of a property, with its summaries, surveyor, date and attached
 * file names, and can copy itself.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One water risk assessment of a property.
    /// </summary>
    public class WaterAssessment : ICloneable
    {
        public int WaterAssessmentCode;
        public int PropertyCode;
        public string SummaryOfResults;
        public string SummaryOfMeasures;
        public string SurveyorName;
        public DateTime? AssessmentDate;
        public string CertificateFilename;
        public string PlanFilename;

        public object Clone()
        {
            // MemberwiseClone makes a shallow copy, which is enough here because every field is a
            // value type or a string.
            return this.MemberwiseClone();
        }
    }
}
