/*
 * Holds one property's appraisal figures. These are the address and location names and codes, the
 * survey status and date, and an overall star rating with its ranking. Capital investment, decent
 * homes and RdSAP each get a lowest, highest, average, ranking and ranking percentage, and
 * district, estate and street each get their own rankings. The copy constructor copies the values
 * one by one, and Clone calls it. Equality compares the same list of values one by one, and the
 * hash is built from a string joining those values, so the two agree. LookupContractor is a
 * separate id-and-name pair that follows the same cloning and equality pattern.
 */
using System;

using Lifespan.Custom_Controls.StarRatings;
using System.Drawing;

namespace Lifespan.Transfer_Objects
{
	/// <summary>
	/// Every field has a public getter and setter, so instances can change. An instance used as a
	/// dictionary key must not change after insertion, because its hash is recomputed from the
	/// current values.
	/// </summary>
	public class PropertyAppraisal : System.ICloneable, IEquatable<PropertyAppraisal>
	{
		// Flag to show whether or not the appraisal has been calculated
		
		private bool appraisalCalculated;					public bool AppraisalCalculated { get { return appraisalCalculated; } set { appraisalCalculated = value; } }
		private bool areaCalculated;						public bool AreaCalculated { get { return areaCalculated; } set { areaCalculated = value; } }
		/// <summary>
		/// The backing field is named surveyed but is exposed as Status. Like the other strings it
		/// starts empty rather than null.
		/// </summary>
		private string surveyed = String.Empty;				public string Status { get { return surveyed; } set { surveyed = value; } }
		private string district = String.Empty;				public string District { get { return district; } set { district = value; } }
		private string estate = String.Empty;				public string Estate { get { return estate; } set { estate = value; } }
		private string street = String.Empty;				public string Street { get { return street; } set { street = value; } }
		private string category =  String.Empty;			public string Category { get { return category; } set { category = value; } }
		/// <summary>
		/// UPRN is compared and hashed like the other strings, so two appraisals with the same UPRN
		/// but different figures are not equal.
		/// </summary>
		private string uprn = String.Empty;					public string UPRN { get { return uprn; } set { uprn = value; } }
		private string address = String.Empty;				public string Address { get { return address; } set { address = value; } }
		/// <summary>
		/// Neither Equals nor GetHashCode reads HouseImage, so appraisals that differ only in their
		/// picture still compare equal.
		/// </summary>
		private Image houseImage;							public Image HouseImage { get { return houseImage; } set { houseImage = value; } }
		/// <summary>
		/// Null means no survey date. The lifted == in Equals treats two nulls as equal, and a null
		/// against any date as different.
		/// </summary>
		private DateTime? surveyDate = null;				public DateTime? SurveyDate { get { return surveyDate; } set { surveyDate = value; } }
		/// <summary>
		/// Equality here relies on StarLevel's own ==, and the hash relies on its ToString.
		/// </summary>
		private StarLevel overallRating;					public StarLevel OverallRating { get { return overallRating; } set { overallRating = value; } }
		/// <summary>
		/// NumberOfAddresses and the rankings are uint, so they cannot hold negatives. A
		/// subtraction below 0 in unchecked code wraps to uint.MaxValue.
		/// </summary>
		private uint numberOfAddresses;						public uint NumberOfAddresses { get { return numberOfAddresses; } set { numberOfAddresses = value; } }
		private uint overallRanking;						public uint OverallRanking { get { return overallRanking; } set { overallRanking = value; } }
		/// <summary>
		/// The ranking percentage is stored as given. Nothing in this class derives it from
		/// OverallRanking or NumberOfAddresses.
		/// </summary>
		private float overallRankingPercentage;				public float OverallRankingPercentage { get { return overallRankingPercentage; } set { overallRankingPercentage = value; } }
		
		private double capitalInvestmentLowest;				public double CapitalInvestmentLowest { get { return capitalInvestmentLowest; } set { capitalInvestmentLowest = value; } }
		/// <summary>
		/// Expenditure is nullable while the lowest, highest and average figures are not, so a
		/// missing expenditure stays distinct from zero.
		/// </summary>
		private float? capitalInvestmentExpenditure = null; public float? CapitalInvestmentExpenditure { get { return capitalInvestmentExpenditure; } set { capitalInvestmentExpenditure = value; } }
		private double capitalInvestmentHighest;			public double CapitalInvestmentHighest { get { return capitalInvestmentHighest; } set { capitalInvestmentHighest = value; } }
		private double capitalInvestmentAverage;			public double CapitalInvestmentAverage { get { return capitalInvestmentAverage; } set { capitalInvestmentAverage = value; } }
		private uint capitalInvestmentRanking;				public uint CapitalInvestmentRanking { get { return capitalInvestmentRanking; } set { capitalInvestmentRanking = value; } }
		private float capitalInvestmentRankingPercentage;	public float CapitalInvestmentRankingPercentage { get { return capitalInvestmentRankingPercentage; } set { capitalInvestmentRankingPercentage = value; } }
		
		private float? decentHomesExpenditure = null;		public float? DecentHomesExpenditure { get { return decentHomesExpenditure; } set { decentHomesExpenditure = value; } }
		private double decentHomesLowest;					public double DecentHomesLowest { get { return decentHomesLowest; } set { decentHomesLowest = value; } }
		private double decentHomesHighest;					public double DecentHomesHighest { get { return decentHomesHighest; } set { decentHomesHighest = value; } }
		private double decentHomesAverage;					public double DecentHomesAverage { get { return decentHomesAverage; } set { decentHomesAverage = value; } }
		private uint decentHomesRanking;					public uint DecentHomesRanking { get { return decentHomesRanking; } set { decentHomesRanking = value; } }
		private float decentHomesRankingPercentage;			public float DecentHomesRankingPercentage { get { return decentHomesRankingPercentage; } set { decentHomesRankingPercentage = value; } }
		
		/// <summary>
		/// RdSAP follows the same lowest, highest, average and ranking pattern as the two groups
		/// above. Its nullable value is a difference rather than an expenditure.
		/// </summary>
		private float? rdSAPDifference = null;				public float? RdSAPDifference { get { return rdSAPDifference; } set { rdSAPDifference = value; } }
		private double rdSAPLowest;							public double RdSAPLowest { get { return rdSAPLowest; } set { rdSAPLowest = value; } }
		private double rdSAPHighest;						public double RdSAPHighest { get { return rdSAPHighest; } set { rdSAPHighest = value; } }
		private double rdSAPAverage;						public double RdSAPAverage { get { return rdSAPAverage; } set { rdSAPAverage = value; } }
		private uint rdSAPRanking;							public uint RdSAPRanking { get { return rdSAPRanking; } set { rdSAPRanking = value; } }
		private float rdSAPRankingPercentage;				public float RdSAPRankingPercentage { get { return rdSAPRankingPercentage; } set { rdSAPRankingPercentage = value; } }

		/// <summary>
		/// DistrictQuantity is backed by districtQuality, and estate and street pair their names
		/// the same way. The copy constructor, Equals and GetHashCode all go through the Quantity
		/// properties.
		/// </summary>
		private uint districtQuality;						public uint DistrictQuantity { get { return districtQuality; } set { districtQuality = value; } }
		private uint districtRanking;						public uint DistrictRanking { get { return districtRanking; } set { districtRanking = value; } }
		private float districtPercentile;					public float DistrictPercentile { get { return districtPercentile; } set { districtPercentile = value; } }

		private uint estateQuality;							public uint EstateQuantity { get { return estateQuality; } set { estateQuality = value; } }
		private uint estateRanking;							public uint EstateRanking { get { return estateRanking; } set { estateRanking = value; } }
		private float estatePercentile;						public float EstatePercentile { get { return estatePercentile; } set { estatePercentile = value; } }

		private uint streetQuality;							public uint StreetQuantity { get { return streetQuality; } set { streetQuality = value; } }
		private uint streetRanking;							public uint StreetRanking { get { return streetRanking; } set { streetRanking = value; } }
		private float streetPercentile;						public float StreetPercentile { get { return streetPercentile; } set { streetPercentile = value; } }

		/// <summary>
		/// Both the codes and the District, Estate and Street names take part in equality. A
		/// matching code with a different name therefore still compares unequal.
		/// </summary>
		private int districtCode;							public int DistrictCode { get { return districtCode; } set { districtCode = value; } }
		private int estateCode;								public int EstateCode { get { return estateCode; } set { estateCode = value; } }
		private int streetCode;								public int StreetCode { get { return streetCode; } set { streetCode = value; } }

		/// <summary>
		/// StockPercentage is stored as given; nothing in this class computes it or limits it to
		/// 0–100.
		/// </summary>
		private float stockPercentage;						public float StockPercentage { get { return stockPercentage; } set { stockPercentage = value; } }

		/// <summary>
		/// The count properties are named after their topics, not their fields;
		/// CapitalInvestmentCount, for example, is backed by propertyMaintSurveysCount.
		/// </summary>
		private uint rdSapSurveysCount;						public uint RdSAPCount { get { return rdSapSurveysCount; } set { rdSapSurveysCount = value; } }
		private uint propertyMaintSurveysCount;				public uint CapitalInvestmentCount { get { return propertyMaintSurveysCount; } set { propertyMaintSurveysCount = value; } }
		private uint decentHomesSurveysCount;				public uint DecentHomesCount { get { return decentHomesSurveysCount; } set { decentHomesSurveysCount = value; } }

		#region Constructors
		/// <summary>
		/// Copies each value through the public properties. The argument must not be null, since
		/// its first property read would throw NullReferenceException. A field added to the class
		/// must also be added here, in Equals and in GetHashCode, or copies and comparisons will
		/// leave it out.
		/// </summary>
		public PropertyAppraisal(PropertyAppraisal propertyAppraisal)
		{
			AppraisalCalculated						= propertyAppraisal.AppraisalCalculated;
			AreaCalculated							= propertyAppraisal.AreaCalculated;
			Address									= propertyAppraisal.Address;

			DistrictCode							= propertyAppraisal.DistrictCode;
			EstateCode								= propertyAppraisal.EstateCode;
			StreetCode								= propertyAppraisal.StreetCode;

			District								= propertyAppraisal.District;
			Estate									= propertyAppraisal.Estate;
			Street									= propertyAppraisal.Street;
			Category								= propertyAppraisal.Category;

			SurveyDate								= propertyAppraisal.SurveyDate;

			Status									= propertyAppraisal.Status;
			OverallRating							= propertyAppraisal.OverallRating;
			NumberOfAddresses						= propertyAppraisal.NumberOfAddresses;
			OverallRanking							= propertyAppraisal.OverallRanking;
			OverallRankingPercentage				= propertyAppraisal.OverallRankingPercentage;

			CapitalInvestmentLowest					= propertyAppraisal.CapitalInvestmentLowest;
			CapitalInvestmentExpenditure			= propertyAppraisal.CapitalInvestmentExpenditure;
			CapitalInvestmentHighest				= propertyAppraisal.CapitalInvestmentHighest;
			CapitalInvestmentAverage				= propertyAppraisal.CapitalInvestmentAverage;
			CapitalInvestmentRanking				= propertyAppraisal.CapitalInvestmentRanking;
			CapitalInvestmentRankingPercentage		= propertyAppraisal.CapitalInvestmentRankingPercentage;

			DecentHomesExpenditure					= propertyAppraisal.DecentHomesExpenditure;
			DecentHomesLowest						= propertyAppraisal.DecentHomesLowest;
			DecentHomesHighest						= propertyAppraisal.DecentHomesHighest;
			DecentHomesAverage						= propertyAppraisal.DecentHomesAverage;
			DecentHomesRanking						= propertyAppraisal.DecentHomesRanking;
			DecentHomesRankingPercentage			= propertyAppraisal.DecentHomesRankingPercentage;

			RdSAPDifference							= propertyAppraisal.RdSAPDifference;
			RdSAPLowest								= propertyAppraisal.RdSAPLowest;
			RdSAPHighest							= propertyAppraisal.RdSAPHighest;
			RdSAPAverage							= propertyAppraisal.RdSAPAverage;
			RdSAPRanking							= propertyAppraisal.RdSAPRanking;
			RdSAPRankingPercentage					= propertyAppraisal.RdSAPRankingPercentage;

			DistrictQuantity						= propertyAppraisal.DistrictQuantity;
			DistrictRanking							= propertyAppraisal.DistrictRanking;
			DistrictPercentile						= propertyAppraisal.DistrictPercentile;

			EstateQuantity							= propertyAppraisal.EstateQuantity;
			EstateRanking							= propertyAppraisal.EstateRanking;
			EstatePercentile						= propertyAppraisal.EstatePercentile;

			StreetQuantity							= propertyAppraisal.StreetQuantity;
			StreetRanking							= propertyAppraisal.StreetRanking;
			StreetPercentile						= propertyAppraisal.StreetPercentile;

			UPRN									= propertyAppraisal.UPRN;
			StockPercentage							= propertyAppraisal.StockPercentage;

			RdSAPCount								= propertyAppraisal.RdSAPCount;
			CapitalInvestmentCount					= propertyAppraisal.CapitalInvestmentCount;
			DecentHomesCount						= propertyAppraisal.DecentHomesCount;
		}

		/// <summary>
		/// Leaves strings empty, nullable figures null and numbers at zero.
		/// </summary>
		public PropertyAppraisal()
		{
		}
		#endregion

		#region Equality
		/// <summary>
		/// A null argument or one of another type fails the is test and returns false. Any other
		/// argument is passed to the typed Equals below.
		/// </summary>
		public override bool Equals(object obj)
		{
			bool retValue = false;

			if (obj is PropertyAppraisal)
			{
				PropertyAppraisal pa = (PropertyAppraisal)obj;
				retValue = this.Equals(pa);
			}

			return retValue;
		}

		/// <summary>
		/// Joins the ToString text of each compared value into one string and hashes that string,
		/// so equal instances give identical text and identical hashes. For example, two instances
		/// that differ only in StreetRanking, 3 against 4, give strings that differ at that spot.
		/// Float, double and DateTime text follows the current culture's formatting, so these
		/// hashes should not be stored or compared across machines.
		/// </summary>
		public override int GetHashCode()
		{
			return (AppraisalCalculated.ToString() + AreaCalculated.ToString() + Address + DistrictCode.ToString() +
					EstateCode.ToString() + StreetCode.ToString() + District + Estate + Street +
					Category + SurveyDate.ToString() + Status + OverallRating.ToString() + NumberOfAddresses.ToString() +
					OverallRanking.ToString() + OverallRankingPercentage.ToString() + CapitalInvestmentLowest.ToString() + CapitalInvestmentExpenditure.ToString() +
					CapitalInvestmentHighest.ToString() + CapitalInvestmentAverage.ToString() + CapitalInvestmentRanking.ToString() + CapitalInvestmentRankingPercentage.ToString() +
					DecentHomesExpenditure.ToString() + DecentHomesLowest.ToString() + DecentHomesHighest.ToString() + DecentHomesAverage.ToString() + DecentHomesRanking.ToString() +
                    DecentHomesRankingPercentage.ToString() + RdSAPDifference.ToString() + RdSAPLowest.ToString() + RdSAPHighest.ToString() + RdSAPAverage.ToString() + RdSAPRanking.ToString() +
					RdSAPRankingPercentage.ToString() + DistrictQuantity.ToString() + DistrictRanking.ToString() + DistrictPercentile.ToString() + EstateQuantity.ToString() +
					EstateRanking.ToString() + EstatePercentile.ToString() + StreetQuantity.ToString() + StreetRanking.ToString() + StreetPercentile.ToString() + UPRN +
					StockPercentage.ToString() + RdSAPCount.ToString() + CapitalInvestmentCount.ToString() + DecentHomesCount.ToString()).GetHashCode();
		}
		#endregion

		#region Cloning
		/// <summary>
		/// Returns object, as ICloneable requires, so the result must be cast back to
		/// PropertyAppraisal before its properties can be used.
		/// </summary>
		public object Clone()
		{
			return new PropertyAppraisal(this);
		}
		#endregion

		#region Equatable
		/// <summary>
		/// The argument must not be null, because its properties are read without a check. The
		/// &amp;&amp; chain stops at the first difference. Strings compare by value, and SurveyDate
		/// and the nullable figures use lifted equality.
		/// </summary>
		public bool Equals(PropertyAppraisal propertyAppraisal)
		{
			bool retValue = false;

			// Averages and percentages are compared with exact ==, so values that differ only in
			// their last bits make the appraisals unequal.
			if (this.AppraisalCalculated == propertyAppraisal.AppraisalCalculated &&
				this.AreaCalculated == propertyAppraisal.AreaCalculated &&
				this.Address == propertyAppraisal.Address &&
				this.DistrictCode == propertyAppraisal.DistrictCode &&
				this.EstateCode == propertyAppraisal.EstateCode &&
				this.StreetCode == propertyAppraisal.StreetCode &&
				this.District == propertyAppraisal.District &&
				this.Estate == propertyAppraisal.Estate &&
				this.Street == propertyAppraisal.Street &&
				this.Category == propertyAppraisal.Category &&
				this.SurveyDate == propertyAppraisal.SurveyDate &&
				this.Status == propertyAppraisal.Status &&
				this.OverallRating == propertyAppraisal.OverallRating &&
				this.NumberOfAddresses == propertyAppraisal.NumberOfAddresses &&
				this.OverallRanking == propertyAppraisal.OverallRanking &&
				this.OverallRankingPercentage == propertyAppraisal.OverallRankingPercentage &&
				this.CapitalInvestmentLowest == propertyAppraisal.CapitalInvestmentLowest &&
				this.CapitalInvestmentExpenditure == propertyAppraisal.CapitalInvestmentExpenditure &&
				this.CapitalInvestmentHighest == propertyAppraisal.CapitalInvestmentHighest &&
				this.CapitalInvestmentAverage == propertyAppraisal.CapitalInvestmentAverage &&
				this.CapitalInvestmentRanking == propertyAppraisal.CapitalInvestmentRanking &&
				this.CapitalInvestmentRankingPercentage == propertyAppraisal.CapitalInvestmentRankingPercentage &&
				this.DecentHomesExpenditure == propertyAppraisal.DecentHomesExpenditure &&
				this.DecentHomesLowest == propertyAppraisal.DecentHomesLowest &&
				this.DecentHomesHighest == propertyAppraisal.DecentHomesHighest &&
				this.DecentHomesAverage == propertyAppraisal.DecentHomesAverage &&
				this.DecentHomesRanking == propertyAppraisal.DecentHomesRanking &&
				this.DecentHomesRankingPercentage == propertyAppraisal.DecentHomesRankingPercentage &&
				this.RdSAPDifference == propertyAppraisal.RdSAPDifference &&
				this.RdSAPLowest == propertyAppraisal.RdSAPLowest &&
				this.RdSAPHighest == propertyAppraisal.RdSAPHighest &&
				this.RdSAPAverage == propertyAppraisal.RdSAPAverage &&
				this.RdSAPRanking == propertyAppraisal.RdSAPRanking &&
				this.RdSAPRankingPercentage == propertyAppraisal.RdSAPRankingPercentage &&
				this.DistrictQuantity == propertyAppraisal.DistrictQuantity &&
				this.DistrictRanking == propertyAppraisal.DistrictRanking &&
				this.DistrictPercentile == propertyAppraisal.DistrictPercentile &&
				this.EstateQuantity == propertyAppraisal.EstateQuantity &&
				this.EstateRanking == propertyAppraisal.EstateRanking &&
				this.EstatePercentile == propertyAppraisal.EstatePercentile &&
				this.StreetQuantity == propertyAppraisal.StreetQuantity &&
				this.StreetRanking == propertyAppraisal.StreetRanking &&
				this.StreetPercentile == propertyAppraisal.StreetPercentile &&
				this.UPRN == propertyAppraisal.UPRN &&
				this.StockPercentage == propertyAppraisal.StockPercentage && 
				this.RdSAPCount == propertyAppraisal.RdSAPCount &&
				this.CapitalInvestmentCount == propertyAppraisal.CapitalInvestmentCount &&
				this.DecentHomesCount == propertyAppraisal.DecentHomesCount)
			{
				// This is reached only when all the conditions above hold; otherwise retValue
				// keeps its initial false.
				retValue = true;
			}

			return retValue;
		}
		#endregion
	}

	/// <summary>
	/// Pairs a contractor id with a name. They are exposed both as public fields and as properties
	/// over those fields, so writes through either route change the same storage.
	/// </summary>
	public class LookupContractor : System.ICloneable
	{
		public int _ContractorID;
		public string _ContractorName;

		#region Object Model
		public int ContractorID
		{
			get{ return _ContractorID;}
			set{ _ContractorID = value;}
		}

		public string ContractorName
		{
			get{ return _ContractorName;}
			set{ _ContractorName = value;}
		}
		#endregion

		#region Copy Constructor
		public LookupContractor()
		{
		}

		/// <summary>
		/// Copies the id and name; a null argument would throw on the first read.
		/// </summary>
		public LookupContractor(LookupContractor o)
		{
			ContractorID = o.ContractorID;
			ContractorName = o.ContractorName;
		}
		#endregion

		#region Clone
		public object Clone()
		{
			return new LookupContractor(this);
		}
		#endregion

		#region Equality
		/// <summary>
		/// A null argument returns false at once. Any other type fails the cast, and the catch
		/// turns that into false. Instances match only when both the id and the name are equal,
		/// with two null names counting as equal.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			LookupContractor o;
			
			try
			{
				o = (LookupContractor)obj;
			}
			catch
			{
				return false;
			}

			// Standing Data
			if (this.ContractorID != o.ContractorID)			return false;
			if (this.ContractorName != o.ContractorName)		return false;

			return true;
		}

		/// <summary>
		/// Combines the id and name hashes, so two LookupContractor instances that Equals reports
		/// equal hash alike.
		/// </summary>
		public override int GetHashCode()
		{
			// For example, id 5 with a null name gives 5 ^ 0 = 5, because int.GetHashCode returns
			// the value itself.
			return ContractorID.GetHashCode() ^ (ContractorName == null ? 0 : ContractorName.GetHashCode());
		}
		#endregion
	}
}
