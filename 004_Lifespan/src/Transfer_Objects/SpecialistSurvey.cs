using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One specialist survey recommended for a property.
    /// </summary>
    public class SpecialistSurvey
    {
        public int PropertyCode;
        public string Problem;
        public string Specialist;
        public int SpecialistCode;
        public string Description;
        public double Cost;
        public bool Updated;
        public string SurveyorName;
        public DateTime? SurveyDate;
    }
}
