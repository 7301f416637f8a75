using System;

namespace Lifespan.Transfer_Objects
{
    public class Photograph : ICloneable
    {
        #region Properties

        public string Description;
        public string Filename;
        public bool MainPhotograph;
        public Int32 PhotographCode;
        public bool Portrait;
        public Int32 PropertyCode;
        public Int32 SpecialistCode;
        public bool Updated;
        public string SurveyorName;
        public DateTime? SurveyDate = null;
        #endregion

        #region Constructors

        // Default constructor
        public Photograph()
        {
        }

        // Copy constructor
        public Photograph(Photograph o)
        {
            // Copies all ten fields, including Updated, SurveyorName and SurveyDate.
            this.Description = o.Description;
            this.Filename = o.Filename;
            this.MainPhotograph = o.MainPhotograph;
            this.PhotographCode = o.PhotographCode;
            this.Portrait = o.Portrait;
            this.PropertyCode = o.PropertyCode;
            this.SpecialistCode = o.SpecialistCode;
            this.Updated = o.Updated;
            this.SurveyorName = o.SurveyorName;
            this.SurveyDate = o.SurveyDate;
        }
        #endregion

        #region ICloneable Members

        public object Clone()
        {
            // A clone is built through the copy constructor, so it carries the same fields.
            return new Photograph(this);
        }
        #endregion
        #region Overrides

        public override bool Equals(object obj)
        {
            // A null argument is never equal to this object.
            if (obj == null)
            {
                return false;
            }
            Photograph o;
            try
            {
                // A cast failure means the object is not a Photograph, which counts as not equal.
                o = (Photograph)obj;
            }
            catch
            {
                return false;
            }
            // Compares seven of the fields the copy constructor copies, so a copy or clone
            // equals its source.
            if (this.Description != o.Description) return false;
            if (this.Filename != o.Filename) return false;
            if (this.MainPhotograph != o.MainPhotograph) return false;
            if (this.PhotographCode != o.PhotographCode) return false;
            if (this.Portrait != o.Portrait) return false;
            if (this.PropertyCode != o.PropertyCode) return false;
            if (this.SpecialistCode != o.SpecialistCode) return false;
            return true;
        }

        public override int GetHashCode()
        {
            return unchecked(PhotographCode * 397 ^ PropertyCode);
        }
        #endregion
    }
}
