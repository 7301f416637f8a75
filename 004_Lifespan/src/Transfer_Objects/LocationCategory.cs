using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Summary description for LocationCategory.
    /// </summary>
    public class LocationCategory : ICloneable
    {
        /// <summary>
        /// Default
        /// </summary>
        public bool Default;
        private int _Code;
        private string _Name;
        /// <summary>
        /// Marked
        /// </summary>
        public bool Marked;
        /// <summary>
        /// Latitude
        /// </summary>
        public string Latitude;
        /// <summary>
        /// Longitude
        /// </summary>
        public string Longitude;
        /// <summary>
        /// Code
        /// </summary>
        public int Code
        {
            get { return _Code; }
            set { _Code = value; }
        }
        /// <summary>
        /// Name
        /// </summary>
        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }
        /// <summary>
        /// Blank instance to assist with cloning
        /// </summary>
        public LocationCategory()
        {
        }
        /// <summary>
        /// Instance for cloning
        /// </summary>
        /// <param name="o"></param>
        public LocationCategory(LocationCategory o)
        {
            // Every field is copied. The copy shares the same string instances, but strings cannot
            // be changed, so editing the copy never alters the source.
            Default = o.Default;
            Code = o.Code;
            Name = o.Name;
            Marked = o.Marked;
            Latitude = o.Latitude;
            Longitude = o.Longitude;
        }
        /// <summary>
        /// Clone
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            return new LocationCategory(this);
        }

        /// <summary>
        /// Display as string
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // This can be null when no name has been set, so list controls that display this
            // object show an empty entry.
            return _Name;
        }

        /// <summary>
        /// Compares Member variables
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                // A null argument is never equal to this object.
                return false;
            }

            LocationCategory comparingObj = null;
            try
            {
                // Any object that is not a LocationCategory fails this cast, and the method
                // returns false instead of throwing.
                comparingObj = (LocationCategory)obj;
            }
            catch
            {
                return false;
            }

            if (Default != comparingObj.Default)
            {
                return false;
            }

            if (Code != comparingObj.Code)
            {
                return false;
            }

            // String == compares the text exactly, including case, so names that differ only in
            // case are not equal.
            if (Name != comparingObj.Name)
            {
                return false;
            }

            if (Marked != comparingObj.Marked)
            {
                return false;
            }

            // Coordinates are compared as text, so "51.5" and "51.50" count as different
            // locations.
            if (Latitude != comparingObj.Latitude)
            {
                return false;
            }

            if (Longitude != comparingObj.Longitude)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Get the hashcode for this object.
        /// </summary>
        /// <returns>int</returns>
        public override int GetHashCode()
        {
            return Code;
        }
    }
}
