//----------------------
// NOTES:
// Manually added Equals and operator ==
//
#region Using Directives
using System;
#endregion

namespace Lifespan.AsbestosModule
{
	/// <summary>
	/// Entity object that represents the data loaded from the Asbestos table and used
	/// through out Lifespan.
	/// </summary>
	public class Asbestos : ICloneable
	{
		#region Fields (66)

		/// <summary>
		/// Backing fields for the public properties below. The private copy constructor copies each
		/// one and MembersAreEqual compares each one, so a field added here must also be added to
		/// both, or Clone and equality will ignore it.
		/// </summary>
		private string _ActionRequired;
		private string _ActionTaken;
		private bool _Active;
		private int _AsbestosHeaderCode;
		private int _AsbestosSummaryCode;
		/// <summary>
		/// These dates are nullable, and null means no date was recorded. Equality treats two nulls
		/// as equal, but a null and any actual date as different.
		/// </summary>
		private DateTime? _AssessmentDate;
		private string _Comments;
		private string _ConsultantName;
		private string _DrawingFilename;
		private string _ElementType;
		private DateTime? _LastReviewDate;
		private bool _LicencedWork;
        /// <summary>
        /// Unlike its neighbours, this field has no underscore and no public property, so only code
        /// inside this class reads or writes it. Clone still copies it and equality still compares
        /// it, so two objects whose visible properties all match can compare unequal when this
        /// value differs.
        /// </summary>
        private int LicencedWorkCostFactor;
		private string _Location1;
		private string _Location2;
		private string _MADescription1;
		private string _MADescription2;
		private string _MADescription3;
        private string _MADescription4;
		private int _MAScore1;
        private int _MAScore2;
        private int _MAScore3;
        private int _MAScore4;
		/// <summary>
		/// The totals and subtotals are plain stored numbers. Nothing in this class derives them
		/// from the individual scores; they are set, copied and compared like any other field.
		/// </summary>
		private int _MATotal;
		private DateTime? _NextReviewDate;
		private string _PADescription1;
		private string _PADescription2;
		private string _PADescription3;
        private string _PADescription4;
        private string _PADescription5;
        private string _PADescription6;
        private string _PADescription7;
        private string _PADescription8;
        private string _PADescription9;
		private int _PAScore1;
        private int _PAScore2;
        private int _PAScore3;
        private int _PAScore4;
        private int _PAScore5;
        private int _PAScore6;
        private int _PAScore7;
        private int _PAScore8;
        private int _PAScore9;
		private int _PASubTotal2;
		private int _PASubTotal3;
        private int _PASubTotal4;
		private int _PATotal;
		private string _PhotographFilename;
        /// <summary>
        /// Another field with no public property. Only this class can set it, yet the copy
        /// constructor copies it and MembersAreEqual compares it, so it affects both Clone and ==.
        /// </summary>
        private bool PhotographPortrait;
		private int _PropertyCode;
		private int _Quantity;
		private string _RAFactor;
		private int _RATotal;
		private string _SampleID;
        /// <summary>
        /// Same pattern as the two fields above: no property exposes it, but Clone copies it and
        /// equality compares it. It is separate from the public string SampleID, and neither is
        /// derived from the other here.
        /// </summary>
        private int SampleNumber;
		private string _SampleResults;
		private string _SampleType;
		private int _SortOrder;
		private string _SurveyorName;
		private string _SurveyType;
		/// <summary>
		/// The cost figures are doubles, and MembersAreEqual compares them with exact !=. Values
		/// that differ only by rounding therefore make two objects unequal; for example, 0.1 + 0.2
		/// against 0.3. A NaN never equals itself, so a NaN cost makes an object compare unequal
		/// even to its own clone.
		/// </summary>
		private double _TotalCostEstimatedMaximum;
		private double _TotalCostEstimatedMinimum;
		private double _UnitCostEstimatedMaximum;
		private double _UnitCostEstimatedMinimum;
		private string _UOM;
		/// <summary>
		/// This flag takes part in equality like every other field, so setting it on one copy makes
		/// that copy unequal to an otherwise identical clone.
		/// </summary>
		private bool _Updated;

        #endregion 

		#region Propeties (63)

        /// <summary>
        /// Every property is a plain pass-through to its backing field, with no validation,
        /// trimming or change tracking. Changing a value never sets Updated automatically.
        /// </summary>
        public string ActionRequired
        {
            get { return _ActionRequired; }
            set { _ActionRequired = value; }
        }

        public string ActionTaken
        {
            get { return _ActionTaken; }
            set { _ActionTaken = value; }
        }

        public bool Active
        {
            get { return _Active; }
            set { _Active = value; }
        }

        /// <summary>
        /// This header code, AsbestosSummaryCode and PropertyCode together feed GetHashCode. If any
        /// of the three changes while the object is a Dictionary key or a HashSet member, it stays
        /// filed under its old hash and lookups will miss it.
        /// </summary>
        public int AsbestosHeaderCode
        {
            get { return _AsbestosHeaderCode; }
            set { _AsbestosHeaderCode = value; }
        }

        public int AsbestosSummaryCode
        {
            get { return _AsbestosSummaryCode; }
            set { _AsbestosSummaryCode = value; }
        }

        /// <summary>
        /// Setting null clears the date. When nothing was set, the getter returns null rather than
        /// a default DateTime.
        /// </summary>
        public DateTime? AssessmentDate
        {
            get { return _AssessmentDate; }
            set { _AssessmentDate = value; }
        }

        public string Comments
        {
            get { return _Comments; }
            set { _Comments = value; }
        }

        public string ConsultantName
        {
            get { return _ConsultantName; }
            set { _ConsultantName = value; }
        }

        public string DrawingFilename
        {
            get { return _DrawingFilename; }
            set { _DrawingFilename = value; }
        }

        public string ElementType
        {
            get { return _ElementType; }
            set { _ElementType = value; }
        }

        public DateTime? LastReviewDate
        {
            get { return _LastReviewDate; }
            set { _LastReviewDate = value; }
        }

        public bool LicencedWork
        {
            get { return _LicencedWork; }
            set { _LicencedWork = value; }
        }

        public string Location1
        {
            get { return _Location1; }
            set { _Location1 = value; }
        }

        public string Location2
        {
            get { return _Location2; }
            set { _Location2 = value; }
        }

        public string MADescription1
        {
            get { return _MADescription1; }
            set { _MADescription1 = value; }
        }

        public string MADescription2
        {
            get { return _MADescription2; }
            set { _MADescription2 = value; }
        }

        public string MADescription3
        {
            get { return _MADescription3; }
            set { _MADescription3 = value; }
        }

        public string MADescription4
        {
            get { return _MADescription4; }
            set { _MADescription4 = value; }
        }

        public int MAScore1
        {
            get { return _MAScore1; }
            set { _MAScore1 = value; }
        }

        public int MAScore2
        {
            get { return _MAScore2; }
            set { _MAScore2 = value; }
        }

        public int MAScore3
        {
            get { return _MAScore3; }
            set { _MAScore3 = value; }
        }

        public int MAScore4
        {
            get { return _MAScore4; }
            set { _MAScore4 = value; }
        }

        /// <summary>
        /// MATotal is returned exactly as it was stored. Changing MAScore1 to MAScore4 does not
        /// update it.
        /// </summary>
        public int MATotal
        {
            get { return _MATotal; }
            set { _MATotal = value; }
        }

        public DateTime? NextReviewDate
        {
            get { return _NextReviewDate; }
            set { _NextReviewDate = value; }
        }

        public string PADescription1
        {
            get { return _PADescription1; }
            set { _PADescription1 = value; }
        }

        public string PADescription2
        {
            get { return _PADescription2; }
            set { _PADescription2 = value; }
        }

        public string PADescription3
        {
            get { return _PADescription3; }
            set { _PADescription3 = value; }
        }

        public string PADescription4
        {
            get { return _PADescription4; }
            set { _PADescription4 = value; }
        }

        public string PADescription5
        {
            get { return _PADescription5; }
            set { _PADescription5 = value; }
        }

        public string PADescription6
        {
            get { return _PADescription6; }
            set { _PADescription6 = value; }
        }

        public string PADescription7
        {
            get { return _PADescription7; }
            set { _PADescription7 = value; }
        }

        public string PADescription8
        {
            get { return _PADescription8; }
            set { _PADescription8 = value; }
        }

        public string PADescription9
        {
            get { return _PADescription9; }
            set { _PADescription9 = value; }
        }

        public int PAScore1
        {
            get { return _PAScore1; }
            set { _PAScore1 = value; }
        }

        public int PAScore2
        {
            get { return _PAScore2; }
            set { _PAScore2 = value; }
        }

        public int PAScore3
        {
            get { return _PAScore3; }
            set { _PAScore3 = value; }
        }

        public int PAScore4
        {
            get { return _PAScore4; }
            set { _PAScore4 = value; }
        }

        public int PAScore5
        {
            get { return _PAScore5; }
            set { _PAScore5 = value; }
        }

        public int PAScore6
        {
            get { return _PAScore6; }
            set { _PAScore6 = value; }
        }

        public int PAScore7
        {
            get { return _PAScore7; }
            set { _PAScore7 = value; }
        }

        public int PAScore8
        {
            get { return _PAScore8; }
            set { _PAScore8 = value; }
        }

        public int PAScore9
        {
            get { return _PAScore9; }
            set { _PAScore9 = value; }
        }

        public int PASubTotal2
        {
            get { return _PASubTotal2; }
            set { _PASubTotal2 = value; }
        }

        public int PASubTotal3
        {
            get { return _PASubTotal3; }
            set { _PASubTotal3 = value; }
        }

        public int PASubTotal4
        {
            get { return _PASubTotal4; }
            set { _PASubTotal4 = value; }
        }

        /// <summary>
        /// Like MATotal, PATotal and the PA subtotals are only stored, and are not recomputed when
        /// PAScore1 to PAScore9 change.
        /// </summary>
        public int PATotal
        {
            get { return _PATotal; }
            set { _PATotal = value; }
        }

        public string PhotographFilename
        {
            get { return _PhotographFilename; }
            set { _PhotographFilename = value; }
        }

        /// <summary>
        /// PropertyCode is one of the three codes in GetHashCode, so the same caution applies as
        /// for AsbestosHeaderCode: don't change it while the object sits in a hashed collection.
        /// </summary>
        public int PropertyCode
        {
            get { return _PropertyCode; }
            set { _PropertyCode = value; }
        }

        public int Quantity
        {
            get { return _Quantity; }
            set { _Quantity = value; }
        }

        public string RAFactor
        {
            get { return _RAFactor; }
            set { _RAFactor = value; }
        }

        public int RATotal
        {
            get { return _RATotal; }
            set { _RATotal = value; }
        }

        public string SampleID
        {
            get { return _SampleID; }
            set { _SampleID = value; }
        }

        public string SampleResults
        {
            get { return _SampleResults; }
            set { _SampleResults = value; }
        }

        public string SampleType
        {
            get { return _SampleType; }
            set { _SampleType = value; }
        }

        public int SortOrder
        {
            get { return _SortOrder; }
            set { _SortOrder = value; }
        }

        public string SurveyorName
        {
            get { return _SurveyorName; }
            set { _SurveyorName = value; }
        }

        public string SurveyType
        {
            get { return _SurveyType; }
            set { _SurveyType = value; }
        }

        public double TotalCostEstimatedMaximum
        {
            get { return _TotalCostEstimatedMaximum; }
            set { _TotalCostEstimatedMaximum = value; }
        }

        public double TotalCostEstimatedMinimum
        {
            get { return _TotalCostEstimatedMinimum; }
            set { _TotalCostEstimatedMinimum = value; }
        }

        public double UnitCostEstimatedMaximum
        {
            get { return _UnitCostEstimatedMaximum; }
            set { _UnitCostEstimatedMaximum = value; }
        }

        public double UnitCostEstimatedMinimum
        {
            get { return _UnitCostEstimatedMinimum; }
            set { _UnitCostEstimatedMinimum = value; }
        }

        public string UOM
        {
            get { return _UOM; }
            set { _UOM = value; }
        }

        /// <summary>
        /// A plain flag with no logic of its own; nothing in this class sets it. Because it takes
        /// part in equality, flipping it changes the result of ==.
        /// </summary>
        public bool Updated
        {
            get { return _Updated; }
            set { _Updated = value; }
        }

        #endregion 

        #region Constructors (2)
        /// <summary>
        /// Leaves every field at its type default: null for strings and dates, 0 for numbers and
        /// false for flags.
        /// </summary>
        public Asbestos()
        {
        }

        /// <summary>
        /// Copy constructor used by Clone. It copies the members one by one. Strings are immutable
        /// and every other member is a value type or nullable value type, so the copy shares no
        /// mutable state with the original. It also copies the three property-less fields directly,
        /// which a constructor of the same class is allowed to do. No setter has side effects, so
        /// the order of assignment does not matter. Passing null for o throws
        /// NullReferenceException on the first read.
        /// </summary>
        private Asbestos(Asbestos o)
        {
            this.ActionRequired = o.ActionRequired;
            this.ActionTaken = o.ActionTaken;
            this.Active = o.Active;
            this.AsbestosHeaderCode = o.AsbestosHeaderCode;
            this.AsbestosSummaryCode = o.AsbestosSummaryCode;
            this.AssessmentDate = o.AssessmentDate;
            this.Comments = o.Comments;
            this.ConsultantName = o.ConsultantName;
            this.DrawingFilename = o.DrawingFilename;
            this.ElementType = o.ElementType;
            this.LastReviewDate = o.LastReviewDate;
            this.LicencedWork = o.LicencedWork;
            this.LicencedWorkCostFactor = o.LicencedWorkCostFactor;
            this.Location1 = o.Location1;
            this.Location2 = o.Location2;
            this.MADescription1 = o.MADescription1;
            this.MADescription2 = o.MADescription2;
            this.MADescription3 = o.MADescription3;
            this.MADescription4 = o.MADescription4;
            this.MAScore1 = o.MAScore1;
            this.MAScore2 = o.MAScore2;
            this.MAScore3 = o.MAScore3;
            this.MAScore4 = o.MAScore4;
            this.MATotal = o.MATotal;
            this.NextReviewDate = o.NextReviewDate;
            this.PADescription1 = o.PADescription1;
            this.PADescription2 = o.PADescription2;
            this.PADescription3 = o.PADescription3;
            this.PADescription4 = o.PADescription4;
            this.PADescription5 = o.PADescription5;
            this.PADescription6 = o.PADescription6;
            this.PADescription7 = o.PADescription7;
            this.PADescription8 = o.PADescription8;
            this.PADescription9 = o.PADescription9;
            this.PAScore1 = o.PAScore1;
            this.PAScore2 = o.PAScore2;
            this.PAScore3 = o.PAScore3;
            this.PAScore4 = o.PAScore4;
            this.PAScore5 = o.PAScore5;
            this.PAScore6 = o.PAScore6;
            this.PAScore7 = o.PAScore7;
            this.PAScore8 = o.PAScore8;
            this.PAScore9 = o.PAScore9;
            this.PASubTotal2 = o.PASubTotal2;
            this.PASubTotal3 = o.PASubTotal3;
            this.PASubTotal4 = o.PASubTotal4;
            this.PATotal = o.PATotal;
            this.PhotographFilename = o.PhotographFilename;
            this.PhotographPortrait = o.PhotographPortrait;
            this.PropertyCode = o.PropertyCode;
            this.Quantity = o.Quantity;
            this.RAFactor = o.RAFactor;
            this.RATotal = o.RATotal;
            this.SampleID = o.SampleID;
            this.SampleNumber = o.SampleNumber;
            this.SampleResults = o.SampleResults;
            this.SampleType = o.SampleType;
            this.SortOrder = o.SortOrder;
            this.SurveyorName = o.SurveyorName;
            this.SurveyType = o.SurveyType;
            this.TotalCostEstimatedMaximum = o.TotalCostEstimatedMaximum;
            this.TotalCostEstimatedMinimum = o.TotalCostEstimatedMinimum;
            this.UnitCostEstimatedMaximum = o.UnitCostEstimatedMaximum;
            this.UnitCostEstimatedMinimum = o.UnitCostEstimatedMinimum;
            this.UOM = o.UOM;
            this.Updated = o.Updated;
        }
        #endregion Constructors

        #region Methods (4)

        // Public Methods (3) 

        public object Clone()
        {
            // Returns object to satisfy ICloneable, so callers must cast the result back to
            // Asbestos. The copy compares == to this instance, because every member that equality
            // checks is copied.
            return new Asbestos(this);
        }

        /// <summary>
        /// Anything that is not an Asbestos, including null, is unequal. Otherwise this defers to
        /// the overloaded ==, so Equals and == give the same answer for two Asbestos values.
        /// </summary>
        public override bool Equals(Object obj)
        {
            if (!(obj is Asbestos))
                return false;
            else
                return this == (Asbestos)obj;
        }

        /// <summary>
        /// XOR of the three codes. Equal objects must match on all three, so they get the same
        /// hash, as Equals requires. Different objects can still collide: header 5, summary 3 and
        /// property 6 give 5^3=6, then 6^6=0, the same hash as three zero codes.
        /// </summary>
        public override int GetHashCode()
        {
            return AsbestosHeaderCode ^ AsbestosSummaryCode ^ PropertyCode;
        }

        // Private Methods (1) 

        private static bool MembersAreEqual(Asbestos a, Asbestos b)
        {
            // Compares each field in turn and returns false at the first difference. Strings use
            // the value == of string, so null equals null but null differs from an empty string.
            // Nullable dates are equal when both are null or both hold the same value. Both
            // arguments must be non-null, which operator == checks before calling this method.
            if (a.ActionRequired != b.ActionRequired) return false;
            else if (a.ActionTaken != b.ActionTaken) return false;
            else if (a.Active != b.Active) return false;
            else if (a.AsbestosHeaderCode != b.AsbestosHeaderCode) return false;
            else if (a.AsbestosSummaryCode != b.AsbestosSummaryCode) return false;
            else if (a.AssessmentDate != b.AssessmentDate) return false;
            else if (a.Comments != b.Comments) return false;
            else if (a.ConsultantName != b.ConsultantName) return false;
            else if (a.DrawingFilename != b.DrawingFilename) return false;
            else if (a.ElementType != b.ElementType) return false;
            else if (a.LastReviewDate != b.LastReviewDate) return false;
            else if (a.LicencedWork != b.LicencedWork) return false;
            else if (a.LicencedWorkCostFactor != b.LicencedWorkCostFactor) return false;
            else if (a.Location1 != b.Location1) return false;
            else if (a.Location2 != b.Location2) return false;
            else if (a.MADescription1 != b.MADescription1) return false;
            else if (a.MADescription2 != b.MADescription2) return false;
            else if (a.MADescription3 != b.MADescription3) return false;
            else if (a.MADescription4 != b.MADescription4) return false;
            else if (a.MAScore1 != b.MAScore1) return false;
            else if (a.MAScore2 != b.MAScore2) return false;
            else if (a.MAScore3 != b.MAScore3) return false;
            else if (a.MAScore4 != b.MAScore4) return false;
            else if (a.MATotal != b.MATotal) return false;
            else if (a.NextReviewDate != b.NextReviewDate) return false;
            else if (a.PADescription1 != b.PADescription1) return false;
            else if (a.PADescription2 != b.PADescription2) return false;
            else if (a.PADescription3 != b.PADescription3) return false;
            else if (a.PADescription4 != b.PADescription4) return false;
            else if (a.PADescription5 != b.PADescription5) return false;
            else if (a.PADescription6 != b.PADescription6) return false;
            else if (a.PADescription7 != b.PADescription7) return false;
            else if (a.PADescription8 != b.PADescription8) return false;
            else if (a.PADescription9 != b.PADescription9) return false;
            else if (a.PAScore1 != b.PAScore1) return false;
            else if (a.PAScore2 != b.PAScore2) return false;
            else if (a.PAScore3 != b.PAScore3) return false;
            else if (a.PAScore4 != b.PAScore4) return false;
            else if (a.PAScore5 != b.PAScore5) return false;
            else if (a.PAScore6 != b.PAScore6) return false;
            else if (a.PAScore7 != b.PAScore7) return false;
            else if (a.PAScore8 != b.PAScore8) return false;
            else if (a.PAScore9 != b.PAScore9) return false;
            else if (a.PASubTotal2 != b.PASubTotal2) return false;
            else if (a.PASubTotal3 != b.PASubTotal3) return false;
            else if (a.PASubTotal4 != b.PASubTotal4) return false;
            else if (a.PATotal != b.PATotal) return false;
            else if (a.PhotographFilename != b.PhotographFilename) return false;
            else if (a.PhotographPortrait != b.PhotographPortrait) return false;
            else if (a.PropertyCode != b.PropertyCode) return false;
            else if (a.Quantity != b.Quantity) return false;
            else if (a.RAFactor != b.RAFactor) return false;
            else if (a.RATotal != b.RATotal) return false;
            else if (a.SampleID != b.SampleID) return false;
            else if (a.SampleNumber != b.SampleNumber) return false;
            else if (a.SampleResults != b.SampleResults) return false;
            else if (a.SampleType != b.SampleType) return false;
            else if (a.SortOrder != b.SortOrder) return false;
            else if (a.SurveyorName != b.SurveyorName) return false;
            else if (a.SurveyType != b.SurveyType) return false;
            else if (a.TotalCostEstimatedMaximum != b.TotalCostEstimatedMaximum) return false;
            else if (a.TotalCostEstimatedMinimum != b.TotalCostEstimatedMinimum) return false;
            else if (a.UnitCostEstimatedMaximum != b.UnitCostEstimatedMaximum) return false;
            else if (a.UnitCostEstimatedMinimum != b.UnitCostEstimatedMinimum) return false;
            else if (a.UOM != b.UOM) return false;
            else if (a.Updated != b.Updated) return false;
            else
                return true;
        }

        /// <summary>
        /// Value equality across every field, including the private ones that have no property.
        /// </summary>
        public static bool operator ==(Asbestos a, Asbestos b)
        {
            // The same reference, including both sides being null, counts as equal without looking
            // at any field.
            if (Object.ReferenceEquals(a, b))
            {
                return true;
            }
            else if (((object)a == null) || ((object)b == null))
            {
                // Exactly one side is null here. The test above casts both sides to object so that
                // it compares references. Written as a == null, it would call this operator again
                // and recurse until the stack overflowed.
                return false;
            }
            else

            return MembersAreEqual(a, b);
        }

        /// <summary>
        /// Defined as the exact negation of ==, so the two operators can never disagree. C#
        /// requires the pair to be declared together.
        /// </summary>
        public static bool operator !=(Asbestos a, Asbestos b)
        {
            return !(a == b);
        }

        #endregion Methods
	}
}
