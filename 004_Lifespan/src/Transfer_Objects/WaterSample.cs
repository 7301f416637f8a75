/*
 * Holds one water sample's location and bacteria test results as a plain data object. The copy
 * constructor copies every field and Clone builds on it; Equals compares all nine fields, while
 * GetHashCode mixes only the two integer codes, so equal samples always share a hash.
 */
using System;

namespace Lifespan.Transfer_Objects
{
	public class WaterSample : ICloneable
	{
		public int WaterSampleCode;
		public int WaterAssessmentCode;
		public string Source;
		public string Floor;
		public string Location;
		public bool isColiformsDetected;
		public bool isEcoliDetected;
		public bool isLegionellaDetected;
        public DateTime? SampleDate;

		public WaterSample()
		{ }


        /// <summary>
        /// String fields end up referring to the same instances as o's.
        /// </summary>
        public WaterSample(WaterSample o)
		{
			WaterSampleCode = o.WaterSampleCode;
			WaterAssessmentCode = o.WaterAssessmentCode;
			Source = o.Source;
			Floor = o.Floor;
			Location = o.Location;
			isColiformsDetected = o.isColiformsDetected;
			isEcoliDetected = o.isEcoliDetected;
			isLegionellaDetected = o.isLegionellaDetected;
            SampleDate = o.SampleDate;
		}

		#region ICloneable Members

		/// <summary>
		/// A simple shallow copy.
		/// </summary>
		/// <returns></returns>
		public object Clone ()
		{
			//this is a value object;
			return new WaterSample(this);
		}

		#endregion
		
		#region Object Comparison Methods

		public override bool Equals(object obj) 
		{
			if (obj == null) 
			{
				// Comparing with null throws rather than returning false.
				throw new NullReferenceException("Object to be compared cannot be null");
			}

			WaterSample o;

			try 
			{
				// Any non-WaterSample argument fails this cast, and the catch turns that into
				// false.
				o = (WaterSample) obj;
			}
			catch 
			{
				return false;
			}

			if (WaterSampleCode != o.WaterSampleCode)
			{
				return false;
			}

			if (WaterAssessmentCode != o.WaterAssessmentCode)
			{
				return false;
			}
			
			if (Source != o.Source)
			{
				return false;
			}

			if (Floor != o.Floor)
			{
				return false;
			}

			if (Location != o.Location)
			{
				return false;
			}

			if (isColiformsDetected != o.isColiformsDetected)
			{
				return false;
			}

			if (isEcoliDetected != o.isEcoliDetected)
			{
				return false;
			}

			if (isLegionellaDetected != o.isLegionellaDetected)
			{
				return false;
			}

			// Lifted comparison: two null dates count as equal, null against a date as unequal.
			if (SampleDate != o.SampleDate)
			{
				return false;
			}

			return true;
		}
		
		public override int GetHashCode() 
		{			
			// Unchecked lets the multiply wrap on overflow; codes 1 and 2 give 397 ^ 2 = 399.
			return unchecked(WaterSampleCode * 397) ^ WaterAssessmentCode;
		}

		#endregion

	}
}
