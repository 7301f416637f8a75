/*
 * Holds one risk protector line of a fire assessment. It has a member-wise Clone and an Equals
 * that compares all sixteen fields in turn and stops at the first difference.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Fire - Risk Protectors], with the group and description of its [Lookup - Fire Descriptions] row.
    /// </summary>
    public class FireProtector : ICloneable
    {
        public int FireRiskCode;
        public int FireAssessmentCode;
        public int PropertyCode;
        public int FireDescriptionCode;
        public string DescriptionGroup;
        public string Description;
        /// <summary>
        /// isCompliant, isNotApplicable and the Compliant text are separate fields. Nothing in this
        /// class derives one from another, so each must be set on its own.
        /// </summary>
        public bool isCompliant;
        public bool isNotApplicable;
        public string Compliant;
        public int Quantity;
        public string Priority;
        public string Action;
        /// <summary>
        /// Cost is decimal, so Equals treats 1.5m and 1.50m as equal, because decimal equality is
        /// numeric and ignores trailing zeros.
        /// </summary>
        public decimal Cost;
        public string Note;
        public bool Completed;
        public DateTime? CompletedDate;

        public object Clone()
        {
            // Every field is a value type, a nullable date or a string, so this member-wise copy
            // shares nothing changeable with the original.
            return this.MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            FireProtector o = obj as FireProtector;
            if (o == null) return false;

            if (!object.Equals(this.FireRiskCode, o.FireRiskCode)) return false;
            if (!object.Equals(this.FireAssessmentCode, o.FireAssessmentCode)) return false;
            if (!object.Equals(this.PropertyCode, o.PropertyCode)) return false;
            if (!object.Equals(this.FireDescriptionCode, o.FireDescriptionCode)) return false;
            if (!object.Equals(this.DescriptionGroup, o.DescriptionGroup)) return false;
            if (!object.Equals(this.Description, o.Description)) return false;
            if (!object.Equals(this.isCompliant, o.isCompliant)) return false;
            if (!object.Equals(this.isNotApplicable, o.isNotApplicable)) return false;
            if (!object.Equals(this.Compliant, o.Compliant)) return false;
            if (!object.Equals(this.Quantity, o.Quantity)) return false;
            if (!object.Equals(this.Priority, o.Priority)) return false;
            if (!object.Equals(this.Action, o.Action)) return false;
            if (!object.Equals(this.Cost, o.Cost)) return false;
            if (!object.Equals(this.Note, o.Note)) return false;
            if (!object.Equals(this.Completed, o.Completed)) return false;
            // CompletedDate is compared as a DateTime?, so two null dates match, and a set date
            // must agree to the tick.
            if (!object.Equals(this.CompletedDate, o.CompletedDate)) return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
