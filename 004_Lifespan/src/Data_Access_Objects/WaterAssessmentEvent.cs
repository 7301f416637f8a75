using System;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// One event (visit, review) of a water risk assessment.
    /// </summary>
    public class WaterAssessmentEvent : ICloneable
    {
        public int WaterAssessmentEventCode;
        public int WaterAssessmentCode;
        public string ConsultantName;
        public string SurveyorName;
        public DateTime? EventDate;
        public DateTime? ReviewDate;
        public string Comments;

        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }
}
