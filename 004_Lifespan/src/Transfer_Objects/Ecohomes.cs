/*
 * Holds one Ecohomes assessment record for a property as a flat set of public fields: identifying
 * codes and text, numbered item scores grouped under the prefixes Man, Ene, Tra, Pol, Wat, Hea and
 * Was, a stored total per group, an overall Total, free-text comments and two optional dates. The
 * copy constructor holds the field-by-field copy, and Clone wraps it. Equals compares records
 * field by field, by value. GetValueByFieldName and SetValueByFieldName let callers read and write
 * fields through string keys that match the field names, with every write converted through
 * ConvertAdapter. No member recalculates any total, and no method depends on another having been
 * called first.
 */
using System;

using Lifespan.Common;

namespace Lifespan.Transfer_Objects
{

	/// <summary>
	/// Every field is public and writable, so any holder of a reference can change the record in
	/// place; Clone or the copy constructor gives a separate instance to hand on instead. Each
	/// field is listed by hand in four places (the copy constructor, Equals and both switch
	/// statements), and each case label is spelled exactly as the field name.
	/// </summary>
	public class Ecohomes : ICloneable
	{
        #region Attributes
        public short Tra1Urban;
        public short Tra1Rural;
		/// <summary>
		/// Integer key of the property this record belongs to, read and written under the string
		/// key "PropertyCode" and converted with ToInt32 on write.
		/// </summary>
		public int PropertyCode;
		/// <summary>
		/// Integer code of this record, handled like PropertyCode: Int32 storage and ToInt32
		/// conversion in SetValueByFieldName.
		/// </summary>
		public int EcohomesCode;
		/// <summary>
		/// These text fields start as null under the default constructor and may stay null. The
		/// copy constructor copies whatever reference the source holds.
		/// </summary>
		public string SiteReference;
		public string HouseType;
		public string AgeBand;
		/// <summary>
		/// Item scores are Int16 and start at zero. Within a group, a bare number (Man1), its
		/// lettered sub-items (Man1a, Man1b) and their OptionN variants are independent fields.
		/// Nothing in this class links them or checks a range, so any short value from -32768 to
		/// 32767 can be stored.
		/// </summary>
		public Int16 Man1;
		public Int16 Man1a;
		public Int16 Man1b;
		public Int16 Man1bOption1;
		public Int16 Man1bOption2;
		public Int16 Man2;
		public Int16 Man2a;
		public Int16 Man2b;
		public Int16 Man3;
		public Int16 Man3a;
		public Int16 Man3b;
		public Int16 Man4;
		public Int16 Man4a;
		public Int16 Man4aOption1a;
		public Int16 Man4aOption1b;
		public Int16 Man4aOption2;
		/// <summary>
		/// Stored, not derived: setting Man1 or any other Man field leaves ManTotal unchanged, so
		/// whoever fills the items must also write the total. The same holds for EneTotal,
		/// TraTotal, PolTotal, WatTotal, HeaTotal, WasTotal and Total.
		/// </summary>
		public Int16 ManTotal;
		public Int16 Ene1;
		public Int16 Ene1a;
		public Int16 Ene1aOption1;
		public Int16 Ene1aOption2;
		public Int16 Ene1b;
		public Int16 Ene1bOption1;
		public Int16 Ene1bOption2;
		public Int16 Ene1bOption3;
		public Int16 Ene1c;
		public Int16 Ene1d;
		public Int16 Ene1e;
		public Int16 Ene1eOption1;
		public Int16 Ene1eOption2;
		public Int16 Ene1eOption3;
		public Int16 Ene1f;
		public Int16 Ene2;
		public Int16 Ene2a;
		public Int16 Ene2b;
		public Int16 Ene2c;
		public Int16 Ene2d;
		public Int16 Ene3;
		public Int16 Ene3a;
		public Int16 Ene3aOption1;
		public Int16 Ene3aOption2;
		public Int16 Ene3b;
		public Double Ene4;
		public Double Ene4CurrentRdSapValue;
		public Double Ene4TypicalSapValue;
		public Double Ene4a;
		public Double Ene4aOption1;
		public Double Ene4aOption2;
		public Int16 Ene5;
		public Int16 Ene5a;
		public Int16 Ene6;
		public Int16 Ene6a;
		public Int16 Ene6b;
		/// <summary>
		/// Double, so it can carry a sum that includes the fractional Ene4 values. Equals compares
		/// it exactly, so two totals that differ only by rounding make records unequal.
		/// </summary>
		public Double EneTotal;

		/// <summary>
		/// The only bool field. It defaults to false and is set through ConvertAdapter.ToBoolean.
		/// Nothing in this class ties it to which of the urban or rural option fields hold values.
		/// </summary>
		public bool Tra1IsRural;
		public Int16 Tra1;
		public Int16 Tra1UrbanOption1;
		public Int16 Tra1UrbanOption2;
		public Int16 Tra1RuralOption1;
		public Int16 Tra1RuralOption2;
		public Int16 Tra1RuralOption3;
		public Int16 Tra1RuralOption4;
		public Int16 TraTotal;

		
		public Int16 Pol1;
		public Int16 Pol1a;
		public Int16 Pol1aOption1;
		public Int16 Pol1aOption2;
		public Int16 PolTotal;

		public Int16 Wat1;
		public Int16 Wat1a;
		public Int16 Wat1b;
		public Int16 Wat1c;
		public Int16 Wat1cOption1;
		public Int16 Wat1cOption2;
		public Int16 Wat1cOption3;
		public Int16 Wat1d;
		public Int16 Wat1e;
		public Int16 Wat1f;
		public Int16 Wat1g;
		public Int16 Wat1h;
		public Int16 Wat1i;
		public Int16 Wat2;
		public Int16 Wat2a;
		public Int16 WatTotal;

		public Int16 Hea1;
		public Int16 Hea1a;
		public Int16 Hea2;
		public Int16 Hea2a;
		public Int16 Hea3;
		public Int16 Hea3a;
		public Int16 Hea3aOption1;
		public Int16 Hea3aOption2;
		public Int16 Hea3aOption3;
		public Int16 Hea3aOption4;
		public Int16 HeaTotal;

		public Int16 Was1;
		public Int16 Was1a;
		public Int16 Was1b;
		public Int16 Was1c;
		public Int16 Was1d;
		public Int16 Was2;
		public Int16 Was2a;
		public Int16 Was2aOption1;
		public Int16 Was2aOption2;
		public Int16 Was3;
		public Int16 Was3a;
		public Int16 WasTotal;
		
		public Double Total;
		public string Comments;
		/// <summary>
		/// Nullable, so an absent date is null rather than DateTime.MinValue. GetValueByFieldName
		/// then returns a null reference, because a DateTime? without a value boxes to null.
		/// </summary>
		public DateTime? AssessmentDate;
		/// <summary>
		/// Copied by the copy constructor and reachable by name, but left out of the comparisons in
		/// Equals. Two records that differ only here therefore compare equal.
		/// </summary>
		public DateTime? LastUpdatedDate;
        #endregion

        #region Constructors

        /// <summary>
        /// Leaves every number at zero, Tra1IsRural false, and every string and date null. Callers
        /// then fill fields directly or through SetValueByFieldName.
        /// </summary>
        public Ecohomes() { }

		/// <summary>
		/// Copies field by field from o. Value-type fields become independent copies. String fields
		/// share references with o, but strings are immutable, so assigning new text on one record
		/// does not change the other. A null o throws NullReferenceException at the first read.
		/// </summary>
		public Ecohomes( Ecohomes o )
		{
			// Identifying fields come first, then the Man and Ene groups in declaration order.
			PropertyCode = o.PropertyCode;
			EcohomesCode = o.EcohomesCode;
			SiteReference = o.SiteReference;
			HouseType = o.HouseType;
			AgeBand = o.AgeBand;
			Man1 = o.Man1;
			Man1a = o.Man1a;
			Man1b = o.Man1b;
			Man1bOption1 = o.Man1bOption1;
			Man1bOption2 = o.Man1bOption2;
			Man2 = o.Man2;
			Man2a = o.Man2a;
			Man2b = o.Man2b;
			Man3 = o.Man3;
			Man3a = o.Man3a;
			Man3b = o.Man3b;
			Man4 = o.Man4;
			Man4a = o.Man4a;
			Man4aOption1a = o.Man4aOption1a;
			Man4aOption1b = o.Man4aOption1b;
			Man4aOption2 = o.Man4aOption2;
			ManTotal = o.ManTotal;
			Ene1 = o.Ene1;
			Ene1a = o.Ene1a;
			Ene1aOption1 = o.Ene1aOption1;
			Ene1aOption2 = o.Ene1aOption2;
			Ene1b = o.Ene1b;
			Ene1bOption1 = o.Ene1bOption1;
			Ene1bOption2 = o.Ene1bOption2;
			Ene1bOption3 = o.Ene1bOption3;
			Ene1c = o.Ene1c;
			Ene1d = o.Ene1d;
			Ene1e = o.Ene1e;
			Ene1eOption1 = o.Ene1eOption1;
			Ene1eOption2 = o.Ene1eOption2;
			Ene1eOption3 = o.Ene1eOption3;
			Ene1f = o.Ene1f;
			Ene2 = o.Ene2;
			Ene2a = o.Ene2a;
			Ene2b = o.Ene2b;
			Ene2c = o.Ene2c;
			Ene2d = o.Ene2d;
			Ene3 = o.Ene3;
			Ene3a = o.Ene3a;
			Ene3aOption1 = o.Ene3aOption1;
			Ene3aOption2 = o.Ene3aOption2;
			Ene3b = o.Ene3b;
			Ene4 = o.Ene4;
			Ene4CurrentRdSapValue = o.Ene4CurrentRdSapValue;
			Ene4TypicalSapValue = o.Ene4TypicalSapValue;
			Ene4a = o.Ene4a;
			Ene4aOption1 = o.Ene4aOption1;
			Ene4aOption2 = o.Ene4aOption2;
			Ene5 = o.Ene5;
			Ene5a = o.Ene5a;
			Ene6 = o.Ene6;
			Ene6a = o.Ene6a;
			Ene6b = o.Ene6b;
			EneTotal = o.EneTotal;

			// The Tra, Pol, Wat, Hea and Was groups follow, each ending with its stored total.
			Tra1IsRural = o.Tra1IsRural;
			Tra1 = o.Tra1;
			Tra1UrbanOption1 = o.Tra1UrbanOption1;
			Tra1UrbanOption2 = o.Tra1UrbanOption2;
			Tra1RuralOption1 = o.Tra1RuralOption1;
			Tra1RuralOption2 = o.Tra1RuralOption2;
			Tra1RuralOption3 = o.Tra1RuralOption3;
			Tra1RuralOption4 = o.Tra1RuralOption4;
			TraTotal = o.TraTotal;


			Pol1 = o.Pol1;
			Pol1a = o.Pol1a;
			Pol1aOption1 = o.Pol1aOption1;
			Pol1aOption2 = o.Pol1aOption2;
			PolTotal = o.PolTotal;

			Wat1 = o.Wat1;
			Wat1a = o.Wat1a;
			Wat1b = o.Wat1b;
			Wat1c = o.Wat1c;
			Wat1cOption1 = o.Wat1cOption1;
			Wat1cOption2 = o.Wat1cOption2;
			Wat1cOption3 = o.Wat1cOption3;
			Wat1d = o.Wat1d;
			Wat1e = o.Wat1e;
			Wat1f = o.Wat1f;
			Wat1g = o.Wat1g;
			Wat1h = o.Wat1h;
			Wat1i = o.Wat1i;
			Wat2 = o.Wat2;
			Wat2a = o.Wat2a;
			WatTotal = o.WatTotal;

			Hea1 = o.Hea1;
			Hea1a = o.Hea1a;
			Hea2 = o.Hea2;
			Hea2a = o.Hea2a;
			Hea3 = o.Hea3;
			Hea3a = o.Hea3a;
			Hea3aOption1 = o.Hea3aOption1;
			Hea3aOption2 = o.Hea3aOption2;
			Hea3aOption3 = o.Hea3aOption3;
			Hea3aOption4 = o.Hea3aOption4;
			HeaTotal = o.HeaTotal;

			Was1 = o.Was1;
			Was1a = o.Was1a;
			Was1b = o.Was1b;
			Was1c = o.Was1c;
			Was1d = o.Was1d;
			Was2 = o.Was2;
			Was2a = o.Was2a;
			Was2aOption1 = o.Was2aOption1;
			Was2aOption2 = o.Was2aOption2;
			Was3 = o.Was3;
			Was3a = o.Was3a;
			WasTotal = o.WasTotal;
			// Each field appears in this list by hand, so a new field must be added here before
			// copies made by Clone carry its value.
			Total = o.Total;
			Comments = o.Comments;
			AssessmentDate = o.AssessmentDate;
			LastUpdatedDate = o.LastUpdatedDate;

		}

		#endregion

		#region Methods


		#region ICloneable Members

		/// <summary>
		/// Returns a new record built by the copy constructor. It is typed as Object to satisfy
		/// ICloneable, so callers cast it back to Ecohomes. The clone compares equal to this record
		/// under Equals unless a Double field holds NaN.
		/// </summary>
		public Object Clone()
		{
			Ecohomes ecohomes = new Ecohomes(this);

			return ecohomes;
		}
		#endregion
        
		#region Equals
		/// <summary>
		/// Implements value based equals operation. For this all properties/fields must match but
		/// not the reference.
		/// </summary>
		public override bool Equals(Object obj)
		{
			// A null argument raises NullReferenceException instead of giving false, so any caller
			// that may pass null must test for it first.
			if (obj == null) throw new NullReferenceException("Object to be compared cannot be null");
			Ecohomes objectToCompare;

			// The cast is attempted and its failure caught. Any object that is not an Ecohomes, or
			// a subclass of it, makes the method return false instead of throwing.
			try
			{
				objectToCompare = (Ecohomes)obj;
			}
			catch
			{
				return false;
			}

			// Comparisons run in declaration order and return false at the first mismatch. The
			// order affects only how soon a mismatch is found, not the result. Example: records
			// with PropertyCode 10 and 11 are judged unequal here, before any score is read.
			if (PropertyCode != objectToCompare.PropertyCode) return false;
			if (EcohomesCode != objectToCompare.EcohomesCode) return false;
			// Strings are compared with the string equality operator, which is ordinal and
			// case-sensitive and treats two nulls as equal. So "Flat" and "flat" differ, and null
			// differs from an empty string.
			if (SiteReference != objectToCompare.SiteReference) return false;
			if (HouseType != objectToCompare.HouseType) return false;
			if (AgeBand != objectToCompare.AgeBand) return false;
			if (Man1 != objectToCompare.Man1) return false;
			if (Man1a != objectToCompare.Man1a) return false;
			if (Man1b != objectToCompare.Man1b) return false;
			if (Man1bOption1 != objectToCompare.Man1bOption1) return false;
			if (Man1bOption2 != objectToCompare.Man1bOption2) return false;
			if (Man2 != objectToCompare.Man2) return false;
			if (Man2a != objectToCompare.Man2a) return false;
			if (Man2b != objectToCompare.Man2b) return false;
			if (Man3 != objectToCompare.Man3) return false;
			if (Man3a != objectToCompare.Man3a) return false;
			if (Man3b != objectToCompare.Man3b) return false;
			if (Man4 != objectToCompare.Man4) return false;
			if (Man4a != objectToCompare.Man4a) return false;
			if (Man4aOption1a != objectToCompare.Man4aOption1a) return false;
			if (Man4aOption1b != objectToCompare.Man4aOption1b) return false;
			if (Man4aOption2 != objectToCompare.Man4aOption2) return false;
			// Group totals are compared as stored values, so two records with identical items but
			// different stored totals compare unequal.
			if (ManTotal != objectToCompare.ManTotal) return false;
			if (Ene1 != objectToCompare.Ene1) return false;
			if (Ene1a != objectToCompare.Ene1a) return false;
			if (Ene1aOption1 != objectToCompare.Ene1aOption1) return false;
			if (Ene1aOption2 != objectToCompare.Ene1aOption2) return false;
			if (Ene1b != objectToCompare.Ene1b) return false;
			if (Ene1bOption1 != objectToCompare.Ene1bOption1) return false;
			if (Ene1bOption2 != objectToCompare.Ene1bOption2) return false;
			if (Ene1bOption3 != objectToCompare.Ene1bOption3) return false;
			if (Ene1c != objectToCompare.Ene1c) return false;
			if (Ene1d != objectToCompare.Ene1d) return false;
			if (Ene1e != objectToCompare.Ene1e) return false;
			if (Ene1eOption1 != objectToCompare.Ene1eOption1) return false;
			if (Ene1eOption2 != objectToCompare.Ene1eOption2) return false;
			if (Ene1eOption3 != objectToCompare.Ene1eOption3) return false;
			if (Ene1f != objectToCompare.Ene1f) return false;
			if (Ene2 != objectToCompare.Ene2) return false;
			if (Ene2a != objectToCompare.Ene2a) return false;
			if (Ene2b != objectToCompare.Ene2b) return false;
			if (Ene2c != objectToCompare.Ene2c) return false;
			if (Ene2d != objectToCompare.Ene2d) return false;
			if (Ene3 != objectToCompare.Ene3) return false;
			if (Ene3a != objectToCompare.Ene3a) return false;
			if (Ene3aOption1 != objectToCompare.Ene3aOption1) return false;
			if (Ene3aOption2 != objectToCompare.Ene3aOption2) return false;
			if (Ene3b != objectToCompare.Ene3b) return false;
			// Doubles use exact equality: 0.1 + 0.2 and 0.3 differ, and a NaN in any Double field
			// makes a record unequal even to its own clone.
			if (Ene4CurrentRdSapValue != objectToCompare.Ene4CurrentRdSapValue) return false;
			if (Ene4TypicalSapValue != objectToCompare.Ene4TypicalSapValue) return false;
			if (Ene4 != objectToCompare.Ene4) return false;
			if (Ene4a != objectToCompare.Ene4a) return false;
			if (Ene4aOption1 != objectToCompare.Ene4aOption1) return false;
			if (Ene4aOption2 != objectToCompare.Ene4aOption2) return false;
			if (Ene5 != objectToCompare.Ene5) return false;
			if (Ene5a != objectToCompare.Ene5a) return false;
			if (Ene6 != objectToCompare.Ene6) return false;
			if (Ene6a != objectToCompare.Ene6a) return false;
			if (Ene6b != objectToCompare.Ene6b) return false;
			if (EneTotal != objectToCompare.EneTotal) return false;

			// The Tra, Pol, Wat, Hea and Was groups follow with the same early-return pattern,
			// then the overall Total and the text and date fields.
			if (Tra1IsRural != objectToCompare.Tra1IsRural) return false;
			if (Tra1 != objectToCompare.Tra1) return false;
			if (Tra1UrbanOption1 != objectToCompare.Tra1UrbanOption1) return false;
			if (Tra1UrbanOption2 != objectToCompare.Tra1UrbanOption2) return false;
			if (Tra1RuralOption1 != objectToCompare.Tra1RuralOption1) return false;
			if (Tra1RuralOption2 != objectToCompare.Tra1RuralOption2) return false;
			if (Tra1RuralOption3 != objectToCompare.Tra1RuralOption3) return false;
			if (Tra1RuralOption4 != objectToCompare.Tra1RuralOption4) return false;
			if (TraTotal != objectToCompare.TraTotal) return false;


			if (Pol1 != objectToCompare.Pol1) return false;
			if (Pol1a != objectToCompare.Pol1a) return false;
			if (Pol1aOption1 != objectToCompare.Pol1aOption1) return false;
			if (Pol1aOption2 != objectToCompare.Pol1aOption2) return false;
			if (PolTotal != objectToCompare.PolTotal) return false;

			if (Wat1 != objectToCompare.Wat1) return false;
			if (Wat1a != objectToCompare.Wat1a) return false;
			if (Wat1b != objectToCompare.Wat1b) return false;
			if (Wat1c != objectToCompare.Wat1c) return false;
			if (Wat1cOption1 != objectToCompare.Wat1cOption1) return false;
			if (Wat1cOption2 != objectToCompare.Wat1cOption2) return false;
			if (Wat1cOption3 != objectToCompare.Wat1cOption3) return false;
			if (Wat1d != objectToCompare.Wat1d) return false;
			if (Wat1e != objectToCompare.Wat1e) return false;
			if (Wat1f != objectToCompare.Wat1f) return false;
			if (Wat1g != objectToCompare.Wat1g) return false;
			if (Wat1h != objectToCompare.Wat1h) return false;
			if (Wat1i != objectToCompare.Wat1i) return false;
			if (Wat2 != objectToCompare.Wat2) return false;
			if (Wat2a != objectToCompare.Wat2a) return false;
			if (WatTotal != objectToCompare.WatTotal) return false;

			if (Hea1 != objectToCompare.Hea1) return false;
			if (Hea1a != objectToCompare.Hea1a) return false;
			if (Hea2 != objectToCompare.Hea2) return false;
			if (Hea2a != objectToCompare.Hea2a) return false;
			if (Hea3 != objectToCompare.Hea3) return false;
			if (Hea3a != objectToCompare.Hea3a) return false;
			if (Hea3aOption1 != objectToCompare.Hea3aOption1) return false;
			if (Hea3aOption2 != objectToCompare.Hea3aOption2) return false;
			if (Hea3aOption3 != objectToCompare.Hea3aOption3) return false;
			if (Hea3aOption4 != objectToCompare.Hea3aOption4) return false;
			if (HeaTotal != objectToCompare.HeaTotal) return false;

			if (Was1 != objectToCompare.Was1) return false;
			if (Was1a != objectToCompare.Was1a) return false;
			if (Was1b != objectToCompare.Was1b) return false;
			if (Was1c != objectToCompare.Was1c) return false;
			if (Was1d != objectToCompare.Was1d) return false;
			if (Was2 != objectToCompare.Was2) return false;
			if (Was2a != objectToCompare.Was2a) return false;
			if (Was2aOption1 != objectToCompare.Was2aOption1) return false;
			if (Was2aOption2 != objectToCompare.Was2aOption2) return false;
			if (Was3 != objectToCompare.Was3) return false;
			if (Was3a != objectToCompare.Was3a) return false;
			if (WasTotal != objectToCompare.WasTotal) return false;

			if (Total != objectToCompare.Total) return false;
			if (Comments != objectToCompare.Comments) return false;
			// Lifted comparison on DateTime?: two nulls are equal, a null against a date is
			// unequal, and two dates are compared by their tick values.
			if (AssessmentDate != objectToCompare.AssessmentDate) return false;
			// Reaching here means every compared field matched, whether or not obj is the same
			// instance as this record.
			return true;
		}
		#endregion

		#region GetHashCode
		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
		#endregion

		#region GetValueByFieldName
		/// <summary>
		/// Reads a field by a string name, for callers that choose fields at run time. The key must
		/// match the field name exactly, case included, so "man1" or " Man1" reaches the default
		/// branch. The value comes back boxed: Int32 for the codes, Int16 for most scores, Double
		/// for the Ene4 family, EneTotal and Total, Boolean for Tra1IsRural, a string that may be
		/// null, or a date that boxes to null or a DateTime.
		/// </summary>
		public object GetValueByFieldName( string EcohomesFieldname )
		{			
			// A null key matches no case label and falls to the default branch, so it throws just
			// as an unknown name does.
			switch (EcohomesFieldname)
			{
				
				#region All case statements
	
				case "PropertyCode":
					return PropertyCode;
	
				case "EcohomesCode":
					return EcohomesCode;
	
				case "SiteReference":
					return SiteReference;

				case "HouseType":
					return HouseType;
	
				case "AgeBand":
					return AgeBand;
	
				// Returned as a boxed Int16. A caller that unboxes it must cast to short first,
				// because unboxing it directly as int throws InvalidCastException.
				case "Man1":
					return Man1;
	
				case "Man1a":
					return Man1a;
	
				case "Man1b":
					return Man1b;
	
				case "Man1bOption1":
					return Man1bOption1;
	
				case "Man1bOption2":
					return Man1bOption2;
	
				case "Man2":
					return Man2;
	
				case "Man2a":
					return Man2a;
	
				case "Man2b":
					return Man2b;
	
				case "Man3":
					return Man3;
	
				case "Man3a":
					return Man3a;
	
				case "Man3b":
					return Man3b;
	
				case "Man4":
					return Man4;
	
				case "Man4a":
					return Man4a;
	
				case "Man4aOption1a":
					return Man4aOption1a;
	
				case "Man4aOption1b":
					return Man4aOption1b;
	
				case "Man4aOption2":
					return Man4aOption2;
	
				case "ManTotal":
					return ManTotal;				
	
				case "Ene1":
					return Ene1;
	
				case "Ene1a":
					return Ene1a;
	
				case "Ene1aOption1":
					return Ene1aOption1;
	
				case "Ene1aOption2":
					return Ene1aOption2;
	
				case "Ene1b":
					return Ene1b;
	
				case "Ene1bOption1":
					return Ene1bOption1;
	
				case "Ene1bOption2":
					return Ene1bOption2;
	
				case "Ene1bOption3":
					return Ene1bOption3;
	
				case "Ene1c":
					return Ene1c;
	
				case "Ene1d":
					return Ene1d;
	
				case "Ene1e":
					return Ene1e;
	
				case "Ene1eOption1":
					return Ene1eOption1;
	
				case "Ene1eOption2":
					return Ene1eOption2;
	
				case "Ene1eOption3":
					return Ene1eOption3;
	
				case "Ene1f":
					return Ene1f;
	
				case "Ene2":
					return Ene2;
	
				case "Ene2a":
					return Ene2a;
	
				case "Ene2b":
					return Ene2b;
	
				case "Ene2c":
					return Ene2c;
	
				case "Ene2d":
					return Ene2d;
	
				case "Ene3":
					return Ene3;
	
				case "Ene3a":
					return Ene3a;

				case "Ene3aOption1":
					return Ene3aOption1;

				case "Ene3aOption2":
					return Ene3aOption2;

				case "Ene3b":
					return Ene3b;

				// The Ene4 family returns boxed Double, unlike the Int16 items around it, so
				// callers unbox these as double.
				case "Ene4":
					return Ene4;

				case "Ene4CurrentRdSapValue":
					return Ene4CurrentRdSapValue;

				case "Ene4TypicalSapValue":
					return Ene4TypicalSapValue;

				case "Ene4a":
					return Ene4a;

				case "Ene4aOption1":
					return Ene4aOption1;

				case "Ene4aOption2":
					return Ene4aOption2;

				case "Ene5":
					return Ene5;

				case "Ene5a":
					return Ene5a;

				case "Ene6":
					return Ene6;

				case "Ene6a":
					return Ene6a;

				case "Ene6b":
					return Ene6b;

				case "EneTotal":
					return EneTotal;

				// Returned as a boxed Boolean, the only key here that yields one.
				case "Tra1IsRural":
					return Tra1IsRural;
	
				case "Tra1":
					return Tra1;
	
				case "Tra1UrbanOption1":
					return Tra1UrbanOption1;
	
				case "Tra1UrbanOption2":
					return Tra1UrbanOption2;
	
				case "Tra1RuralOption1":
					return Tra1RuralOption1;
	
				case "Tra1RuralOption2":
					return Tra1RuralOption2;

				case "Tra1RuralOption3":
					return Tra1RuralOption3;

				case "Tra1RuralOption4":
					return Tra1RuralOption4;
	
				case "TraTotal":
					return TraTotal;

				case "Pol1":
					return Pol1;
	
				case "Pol1a":
					return Pol1a;
	
				case "Pol1aOption1":
					return Pol1aOption1;
	
				case "Pol1aOption2":
					return Pol1aOption2;
	
				case "PolTotal":
					return PolTotal;

				case "Wat1":
					return Wat1;
	
				case "Wat1a":
					return Wat1a;
	
				case "Wat1b":
					return Wat1b;
	
				case "Wat1c":
					return Wat1c;
	
				case "Wat1cOption1":
					return Wat1cOption1;
	
				case "Wat1cOption2":
					return Wat1cOption2;
	
				case "Wat1cOption3":
					return Wat1cOption3;
	
				case "Wat1d":
					return Wat1d;
	
				case "Wat1e":
					return Wat1e;
	
				case "Wat1f":
					return Wat1f;
	
				case "Wat1g":
					return Wat1g;
	
				case "Wat1h":
					return Wat1h;
	
				case "Wat1i":
					return Wat1i;
	
				case "Wat2":
					return Wat2;
	
				case "Wat2a":
					return Wat2a;
	
				case "WatTotal":
					return WatTotal;			
	
				case "Hea1":
					return Hea1;

				case "Hea1a":
					return Hea1a;

				case "Hea2":
					return Hea2;

				case "Hea2a":
					return Hea2a;

				case "Hea3":
					return Hea3;

				case "Hea3a":
					return Hea3a;

				case "Hea3aOption1":
					return Hea3aOption1;

				case "Hea3aOption2":
					return Hea3aOption2;

				case "Hea3aOption3":
					return Hea3aOption3;

				case "Hea3aOption4":
					return Hea3aOption4;

				case "HeaTotal":
					return HeaTotal;

				case "Was1":
					return Was1;
	
				case "Was1a":
					return Was1a;
	
				case "Was1b":
					return Was1b;
	
				case "Was1c":
					return Was1c;
	
				case "Was1d":
					return Was1d;
	
				case "Was2":
					return Was2;
	
				case "Was2a":
					return Was2a;
	
				case "Was2aOption1":
					return Was2aOption1;
	
				case "Was2aOption2":
					return Was2aOption2;
	
				case "Was3":
					return Was3;
	
				case "Was3a":
					return Was3a;
	
				case "WasTotal":
					return WasTotal;			
	
				case "Total":
					return Total;
	
				case "Comments":
					// Returns null when no text has been set, so callers formatting the result
					// must allow for it.
					return Comments;
	
				case "AssessmentDate":
					return AssessmentDate;

				case "LastUpdatedDate":
					return LastUpdatedDate;

				#endregion

				// Unknown names throw a plain Exception carrying a message, and no value is
				// returned. A misspelt key is therefore found only at run time.
				default:
					throw (new Exception("Ecohomes Fieldname was not recognised; value cannot be returned."));
			}
		}
		#endregion
		
		#region SetValueByFieldName
		public void SetValueByFieldName( string EcohomesFieldname, object valueIn )
		{			

			// Each case makes a single assignment and then breaks, so only the named field
			// changes; totals and related items keep their previous values.
			switch (EcohomesFieldname)
			{
				#region All case statements
				
				case "PropertyCode":
					// The codes are Int32 and use ToInt32, so they accept numbers beyond the Int16
					// range of the scores.
					PropertyCode = ConvertAdapter.ToInt32( valueIn );
					break;
	
				case "EcohomesCode":
					EcohomesCode = ConvertAdapter.ToInt32( valueIn );
					break;
	
				case "SiteReference":
					SiteReference = ConvertAdapter.ToString( valueIn );
					break;

				case "HouseType":
					HouseType = ConvertAdapter.ToString( valueIn );
					break;
	
				case "AgeBand":
					AgeBand = ConvertAdapter.ToString( valueIn );
					break;
	
				case "Man1":
					// Scores go through ToInt16 to match their short fields. A value outside the
					// short range cannot be stored in these fields.
					Man1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man1a":
					Man1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man1b":
					Man1b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man1bOption1":
					Man1bOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man1bOption2":
					Man1bOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man2":
					Man2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man2a":
					Man2a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man2b":
					Man2b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man3":
					Man3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man3a":
					Man3a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man3b":
					Man3b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man4":
					Man4 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man4a":
					Man4a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man4aOption1a":
					Man4aOption1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man4aOption1b":
					Man4aOption1b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Man4aOption2":
					Man4aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;	
	
				case "ManTotal":
					ManTotal = ConvertAdapter.ToInt16( valueIn );
					break;				
	
				case "Ene1":
					Ene1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1a":
					Ene1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1aOption1":
					Ene1aOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1aOption2":
					Ene1aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1b":
					Ene1b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1bOption1":
					Ene1bOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1bOption2":
					Ene1bOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1bOption3":
					Ene1bOption3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1c":
					Ene1c = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1d":
					Ene1d = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1e":
					Ene1e = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1eOption1":
					Ene1eOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1eOption2":
					Ene1eOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1eOption3":
					Ene1eOption3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene1f":
					Ene1f = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene2":
					Ene2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene2a":
					Ene2a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene2b":
					Ene2b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene2c":
					Ene2c = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene2d":
					Ene2d = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene3":
					Ene3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Ene3a":
					Ene3a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene3aOption1":
					Ene3aOption1 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene3aOption2":
					Ene3aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene3b":
					Ene3b = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene4":
					Ene4 = ConvertAdapter.ToDouble( valueIn );
					break;

				case "Ene4CurrentRdSapValue":
					Ene4CurrentRdSapValue = ConvertAdapter.ToDouble( valueIn );
					break;
	
				case "Ene4TypicalSapValue":
					Ene4TypicalSapValue = ConvertAdapter.ToDouble( valueIn );
					break;
	
				case "Ene4a":
					Ene4a = ConvertAdapter.ToDouble( valueIn );
					break;

				case "Ene4aOption1":
					Ene4aOption1 = ConvertAdapter.ToDouble( valueIn );
					break;

				case "Ene4aOption2":
					Ene4aOption2 = ConvertAdapter.ToDouble( valueIn );
					break;

				case "Ene5":
					Ene5 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene5a":
					Ene5a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene6":
					Ene6 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene6a":
					Ene6a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Ene6b":
					Ene6b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "EneTotal":
					EneTotal = ConvertAdapter.ToDouble( valueIn );
					break;
	
				case "Tra1IsRural":
					// The only Boolean conversion in this switch.
					Tra1IsRural = ConvertAdapter.ToBoolean( valueIn );
					break;
	
				case "Tra1":
					Tra1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1UrbanOption1":
					Tra1UrbanOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1UrbanOption2":
					Tra1UrbanOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1RuralOption1":
					Tra1RuralOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1RuralOption2":
					Tra1RuralOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1RuralOption3":
					Tra1RuralOption3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Tra1RuralOption4":
					Tra1RuralOption4 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "TraTotal":
					TraTotal = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Pol1":
					Pol1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Pol1a":
					Pol1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Pol1aOption1":
					Pol1aOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Pol1aOption2":
					Pol1aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "PolTotal":
					PolTotal = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Wat1":
					Wat1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1a":
					Wat1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1b":
					Wat1b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1c":
					Wat1c = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1cOption1":
					Wat1cOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1cOption2":
					Wat1cOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1cOption3":
					Wat1cOption3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1d":
					Wat1d = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1e":
					Wat1e = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1f":
					Wat1f = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1g":
					Wat1g = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1h":
					Wat1h = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat1i":
					Wat1i = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat2":
					Wat2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Wat2a":
					Wat2a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "WatTotal":
					WatTotal = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea1":
					Hea1 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea1a":
					Hea1a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea2":
					Hea2 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea2a":
					Hea2a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3":
					Hea3 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3a":
					Hea3a = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3aOption1":
					Hea3aOption1 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3aOption2":
					Hea3aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3aOption3":
					Hea3aOption3 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Hea3aOption4":
					Hea3aOption4 = ConvertAdapter.ToInt16( valueIn );
					break;

				case "HeaTotal":
					HeaTotal = ConvertAdapter.ToInt16( valueIn );
					break;

				case "Was1":
					Was1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was1a":
					Was1a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was1b":
					Was1b = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was1c":
					Was1c = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was1d":
					Was1d = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was2":
					Was2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was2a":
					Was2a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was2aOption1":
					Was2aOption1 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was2aOption2":
					Was2aOption2 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was3":
					Was3 = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "Was3a":
					Was3a = ConvertAdapter.ToInt16( valueIn );
					break;
	
				case "WasTotal":
					WasTotal = ConvertAdapter.ToInt16( valueIn );
					break;				
	
				case "Total":
					Total = ConvertAdapter.ToDouble( valueIn );
					break;
	
				case "Comments":
					Comments = ConvertAdapter.ToString( valueIn );
					break;
	
				case "AssessmentDate":
					// ToNullableDateTime lets these keys hold null, matching the DateTime? type of
					// both date fields.
					AssessmentDate = ConvertAdapter.ToNullableDateTime( valueIn );
					break;

				case "LastUpdatedDate":
					LastUpdatedDate = ConvertAdapter.ToNullableDateTime( valueIn );
					break;

				#endregion

				// An unknown or null name throws before any assignment, so the record is unchanged
				// when this exception is raised.
				default:
					throw (new Exception("Ecohomes Fieldname was not recognised; value was not set." ));
			}
		}
		#endregion

		#endregion
    
	}
}
