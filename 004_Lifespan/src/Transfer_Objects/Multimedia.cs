using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Media attachment linked to a property and a specialist by code.
    /// </summary>
    public class Multimedia : ICloneable
    {
        public string Description;
        public string Filename;
        public int MediaCode;
        public string MediaType;
        public int PropertyCode;
        public int SpecialistCode;
        public short TrackNumber;


        /// <summary>
        /// Initializes an instance of class Multimedia.
        /// </summary>
        public Multimedia()
        {
        }

        /// <summary>
        /// Initializes an instance of class Multimedia using another
        /// class of Multimedia.
        /// </summary>
        /// <param name="o"></param>
        public Multimedia(Multimedia o)
        {
            Description = o.Description;
            Filename = o.Filename;
            MediaCode = o.MediaCode;
            MediaType = o.MediaType;
            PropertyCode = o.PropertyCode;
            SpecialistCode = o.SpecialistCode;
            TrackNumber = o.TrackNumber;
        }

        /// <summary>
        /// Clones an instance of class Multimedia by calling the its
        /// copy constructor.
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            return new Multimedia(this);
        }


        /// <summary>
        /// Return true if the instance is equal to the other object.
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {

            // Comparing with null throws instead of returning false.
            if (obj == null)
            {
                throw new NullReferenceException("Object to be compared cannot be null");
            }

            Multimedia o;
            // A non-Multimedia argument fails the cast and yields false.
            try
            {
                o = (Multimedia)obj;
            }
            catch
            {
                return false;
            }
            // Equal only when all seven fields match. Strings are compared by value.
            if (Description != o.Description) { return false; }
            if (Filename != o.Filename) { return false; }
            if (MediaCode != o.MediaCode) { return false; }
            if (MediaType != o.MediaType) { return false; }
            if (PropertyCode != o.PropertyCode) { return false; }
            if (SpecialistCode != o.SpecialistCode) { return false; }
            if (TrackNumber != o.TrackNumber) { return false; }
            return true;
        }

        /// <summary>
        /// Uses the reference-based base hash, so two instances that are Equals normally hash
        /// differently. Hash-based lookups will not match copies.
        /// </summary>
        public override int  GetHashCode()
        {
 	         return base.GetHashCode();
        }

    }
}
