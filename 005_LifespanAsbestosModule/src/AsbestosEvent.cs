/*
 * Holds one asbestos data record as a value object whose properties are plain fields with no
 * checks, so nulls and any integers pass through. Clone copies every field through the private
 * copy constructor. Equals, == and != all end in MembersAreEqual, which compares all nine fields.
 * GetHashCode mixes only a subset of those fields, so records that compare equal still hash alike.
 */
using System;
using System.Collections.Generic;

using Lifespan;
using Lifespan.Common;

namespace Lifespan.AsbestosModule {
	#region AsbestosEvent

	public class AsbestosEvent: System.ICloneable {

		#region Properties

		private String _ActionRequired;
		public String ActionRequired {
			get { return _ActionRequired; }
			set { _ActionRequired = value; }
		}

		private Int32 _AsbestosDataCode;
		public Int32 AsbestosDataCode {
			get { return _AsbestosDataCode; }
			set { _AsbestosDataCode = value; }
		}

		private Int32 _AsbestosHeaderCode;
		public Int32 AsbestosHeaderCode {
			get { return _AsbestosHeaderCode; }
			set { _AsbestosHeaderCode = value; }
		}

		private Int32 _AsbestosSummaryCode;
		public Int32 AsbestosSummaryCode {
			get { return _AsbestosSummaryCode; }
			set { _AsbestosSummaryCode = value; }
		}

		private String _Comments;
		public String Comments {
			get { return _Comments; }
			set { _Comments = value; }
		}

		private String _ConsultantName;
		public String ConsultantName {
			get { return _ConsultantName; }
			set { _ConsultantName = value; }
		}

		private Int32 _PropertyCode;
		public Int32 PropertyCode {
			get { return _PropertyCode; }
			set { _PropertyCode = value; }
		}

		/// <summary>
		/// Null means no review date; equality treats two nulls as equal, and a null never equals a
		/// set date.
		/// </summary>
		private DateTime? _ReviewDate;
		public DateTime? ReviewDate {
			get { return _ReviewDate; }
			set { _ReviewDate = value; }
		}

		private String _SurveyorName;
		public String SurveyorName {
			get { return _SurveyorName; }
			set { _SurveyorName = value; }
		}

		#endregion //Properties

		#region Methods

		public AsbestosEvent() {
		}

		/// <summary>
		/// Strings are copied by reference, but because they are immutable, later changes to either
		/// object never show in the other.
		/// </summary>
		private AsbestosEvent(AsbestosEvent o) {
			this.ActionRequired = o.ActionRequired;
			this.AsbestosDataCode = o.AsbestosDataCode;
			this.AsbestosHeaderCode = o.AsbestosHeaderCode;
			this.AsbestosSummaryCode = o.AsbestosSummaryCode;
			this.Comments = o.Comments;
			this.ConsultantName = o.ConsultantName;
			this.PropertyCode = o.PropertyCode;
			this.ReviewDate = o.ReviewDate;
			this.SurveyorName = o.SurveyorName;
		}

		public Object Clone() { return new AsbestosEvent(this); }

		/// <summary>
		/// Any object that is not an AsbestosEvent, including null, gives false; otherwise the cast
		/// makes the overloaded == below run instead of a reference test.
		/// </summary>
		public override bool Equals(Object obj) {
			if (!(obj is AsbestosEvent)) return false;
			return this == (AsbestosEvent)obj;
		}

		/// <summary>
		/// Mixes the four codes, SurveyorName and ReviewDate with multiply-by-31 steps. Leaving out
		/// the other strings lets records that differ only there collide. unchecked lets it wrap:
		/// all codes 0 and both nullables empty give 17·31^6 = 15087562577, stored as -2092306607.
		/// </summary>
		public override Int32 GetHashCode() {
			unchecked {
				Int32 h = 17;
				h = h * 31 + AsbestosDataCode;
				h = h * 31 + AsbestosHeaderCode;
				h = h * 31 + AsbestosSummaryCode;
				h = h * 31 + PropertyCode;
				h = h * 31 + (SurveyorName == null ? 0 : SurveyorName.GetHashCode());
				h = h * 31 + ReviewDate.GetHashCode();
				return h;
			}
		}

		public static bool operator == (AsbestosEvent a, AsbestosEvent b) {
			if (ReferenceEquals(a, b)) return true;
			// The casts to object keep these null tests from calling this operator again.
			if (((object)a == null) || ((object)b == null)) return false;
			return MembersAreEqual(a, b);
		}

		public static bool operator != (AsbestosEvent a, AsbestosEvent b) { return !(a == b); }

		private static bool MembersAreEqual(AsbestosEvent a, AsbestosEvent b) {
			// String != compares contents, so two nulls match, but a null and an empty string do
			// not.
			if (a.ActionRequired != b.ActionRequired) return false;
			if (a.AsbestosDataCode != b.AsbestosDataCode) return false;
			if (a.AsbestosHeaderCode != b.AsbestosHeaderCode) return false;
			if (a.AsbestosSummaryCode != b.AsbestosSummaryCode) return false;
			if (a.Comments != b.Comments) return false;
			if (a.ConsultantName != b.ConsultantName) return false;
			if (a.PropertyCode != b.PropertyCode) return false;
			DateTime? aReviewDate = a.ReviewDate;
			DateTime? bReviewDate = b.ReviewDate;
			if (aReviewDate.HasValue != bReviewDate.HasValue
					|| (aReviewDate.HasValue && aReviewDate.GetValueOrDefault()!=bReviewDate.GetValueOrDefault())) return false;
			if (a.SurveyorName != b.SurveyorName) return false;
			return true;
		}

		#endregion //Methods

	}

	#endregion //AsbestosEvent

}
