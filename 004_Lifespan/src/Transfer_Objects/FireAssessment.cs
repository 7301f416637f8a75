/*
 * Holds one fire assessment of a property together with the lists of its sources and protectors.
 * It has a member-wise Clone and an Equals that checks the nine scalar fields in turn and stops at
 * the first difference.
 */
using System;
using System.Collections;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Fire - Assessments] with its hazards (FireHazard) and risk protectors (FireProtector). Clone and Equals leave the lists aside: the callers copy and compare them item by item.
    /// </summary>
    public class FireAssessment : ICloneable
    {
        public int FireAssessmentCode;
        public int PropertyCode;
        public string FloorNumber;
        public string RoomLocation;
        public int AssessmentTypeCode;
        public string AssessmentType;
        public DateTime? AssessmentDate;
        public string SurveyorName;
        public string ConsultantName;
        /// <summary>
        /// The three source lists and Protectors are untyped ArrayLists. A Clone shares these same
        /// list objects with its source, so adding or removing items through either one is seen by
        /// both.
        /// </summary>
        public ArrayList IgnitionSources;
        public ArrayList FuelSources;
        public ArrayList OxygenSources;
        public ArrayList Protectors;

        public object Clone()
        {
            return this.MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            FireAssessment o = obj as FireAssessment;
            if (o == null) return false;

            // object.Equals boxes each pair and compares by value: ints numerically, strings by
            // exact case-sensitive content, and AssessmentDate by full date and time, with two
            // nulls counting as equal.
            if (!object.Equals(this.FireAssessmentCode, o.FireAssessmentCode)) return false;
            if (!object.Equals(this.PropertyCode, o.PropertyCode)) return false;
            if (!object.Equals(this.FloorNumber, o.FloorNumber)) return false;
            if (!object.Equals(this.RoomLocation, o.RoomLocation)) return false;
            if (!object.Equals(this.AssessmentTypeCode, o.AssessmentTypeCode)) return false;
            if (!object.Equals(this.AssessmentType, o.AssessmentType)) return false;
            if (!object.Equals(this.AssessmentDate, o.AssessmentDate)) return false;
            if (!object.Equals(this.SurveyorName, o.SurveyorName)) return false;
            if (!object.Equals(this.ConsultantName, o.ConsultantName)) return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
