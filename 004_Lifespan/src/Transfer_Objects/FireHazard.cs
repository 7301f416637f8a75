/*
 * Holds one hazard line of a fire assessment, with a member-wise Clone and an Equals over all
 * seven fields.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Fire - Hazards]; IsPATTested holds true, false or DBNull (not recorded).
    /// </summary>
    public class FireHazard : ICloneable
    {
        public int FireHazardCode;
        public int FireAssessmentCode;
        public int FireDescriptionCode;
        public string DescriptionGroup;
        public string Description;
        public bool IsPresent;
        /// <summary>
        /// Declared as object so it can hold a bool or DBNull. A Clone copies the reference, and a
        /// boxed bool cannot be changed, so the copy stays independent.
        /// </summary>
        public object IsPATTested;

        public object Clone()
        {
            return this.MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            FireHazard o = obj as FireHazard;
            if (o == null) return false;

            if (!object.Equals(this.FireHazardCode, o.FireHazardCode)) return false;
            if (!object.Equals(this.FireAssessmentCode, o.FireAssessmentCode)) return false;
            if (!object.Equals(this.FireDescriptionCode, o.FireDescriptionCode)) return false;
            if (!object.Equals(this.DescriptionGroup, o.DescriptionGroup)) return false;
            if (!object.Equals(this.Description, o.Description)) return false;
            if (!object.Equals(this.IsPresent, o.IsPresent)) return false;
            // object.Equals compares the boxed values, so true equals true and DBNull.Value equals
            // DBNull.Value, but DBNull.Value differs from false and from null.
            if (!object.Equals(this.IsPATTested, o.IsPATTested)) return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
