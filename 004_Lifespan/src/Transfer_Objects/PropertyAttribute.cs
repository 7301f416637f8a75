/*
 * Holds one attribute value recorded for a property, with a member-wise Clone and an Equals that
 * checks all nine fields in turn and stops at the first difference.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One row of [Surveys - Property Attributes].
    /// </summary>
    public class PropertyAttribute : ICloneable
    {
        public int AttributeCode;
        public int PropertyCode;
        public string Attribute;
        public short MenuOrder;
        public string Value;
        public int ValueCode;
        public bool Updated;
        public string SurveyorName;
        public DateTime? SurveyDate;

        public object Clone()
        {
            // Every field is a value type, a string or a nullable date, so this copy shares
            // nothing changeable with the original.
            return this.MemberwiseClone();
        }

        public override bool Equals(object obj)
        {
            PropertyAttribute o = obj as PropertyAttribute;
            if (o == null) return false;

            if (!object.Equals(this.AttributeCode, o.AttributeCode)) return false;
            if (!object.Equals(this.PropertyCode, o.PropertyCode)) return false;
            if (!object.Equals(this.Attribute, o.Attribute)) return false;
            if (!object.Equals(this.MenuOrder, o.MenuOrder)) return false;
            if (!object.Equals(this.Value, o.Value)) return false;
            if (!object.Equals(this.ValueCode, o.ValueCode)) return false;
            // The Updated flag, surveyor name and survey date also take part, so two rows with the
            // same attribute value but a different Updated flag are not equal.
            if (!object.Equals(this.Updated, o.Updated)) return false;
            if (!object.Equals(this.SurveyorName, o.SurveyorName)) return false;
            if (!object.Equals(this.SurveyDate, o.SurveyDate)) return false;

            return true;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
