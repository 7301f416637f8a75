/*
 * RatesData is a serializable, cloneable record of public fields: rate codes, cost and life
 * figures, cyclical maintenance settings, and a long run of boolean flags with three DH4 strings
 * among them. The copy constructor copies every field from another instance, and Clone wraps that
 * constructor. Equals compares the same set of fields in declaration order and returns false at
 * the first difference. GetHashCode folds only RatesDataCode and RatesHeaderCode, with
 * multiplication binding tighter than XOR; for example codes 2 and 5 give (2*397)^5 = 794^5 = 799,
 * and an overflowing product wraps instead of throwing. A new field must be added to the
 * declarations, the copy constructor and Equals, or copies drop it and comparisons ignore it.
 */
namespace Lifespan.Transfer_Objects {
    
    using System;

    /// <summary>
    /// The Serializable attribute lets runtime serialization write every instance field of this
    /// class, because none of them is marked NonSerialized.
    /// </summary>
    [System.Serializable()]
	public class RatesData : System.ICloneable {
        /// <summary>
        /// Optional
        /// </summary>
        public System.String ActionType;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 Category1Code;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 Category2Code;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 Category3Code;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 Category4Code;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Double Cost;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String Description;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 DetrComponentCode;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int16 DetrPriority;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 EnergyLinkCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int16 Life;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Double OriginalCost;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int16 OriginalLife;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesDataCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Int32 RatesHeaderCode;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.String UOM;
        
        /// <summary>
        /// Mandatory
        /// </summary>
        public System.Boolean RequiresCyclicalMaintenance;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Double CyclicalCost;
        
        /// <summary>
        /// Optional
        /// </summary>
        public System.Int32 CyclicalFrequency;

        /// <summary>
        /// DHLinkCode and WHQSLinkCode carry no Mandatory or Optional note, but they are copied and
        /// compared exactly like the annotated fields. As Int32 fields they hold 0 until assigned.
        /// </summary>
        public System.Int32 DHLinkCode;

        public System.Int32 WHQSLinkCode;

        /// <summary>
        /// The boolean flag run starts here, and every flag is false on a new instance until
        /// something sets it. Each flag is handled by one matching line in the copy constructor and
        /// one in Equals, in the same order as declared here.
        /// </summary>
        public System.Boolean DH1_1;

        public System.Boolean DH1_2;

        public System.Boolean DH1_3;

        public System.Boolean DH1_4;

        public System.Boolean DH1_5;

        public System.Boolean DH1_6;

        public System.Boolean DH1_7;

        public System.Boolean DH1_8;

        public System.Boolean DH1_9;

        public System.Boolean DH2Key1;

        public System.Boolean DH2Key2;

        public System.Boolean DH2Key3;

        public System.Boolean DH2Key4;

        public System.Boolean DH2Key5;

        public System.Boolean DH2Key6;

        public System.Boolean DH2Key7;

        public System.Boolean DH2Key8;

        public System.Boolean DH2Key9;

        public System.Boolean DH2Key10;

        public System.Boolean DH2Key11;

        public System.Boolean DH2Other1;

        public System.Boolean DH2Other2;

        public System.Boolean DH2Other3;

        public System.Boolean DH3_1;

        public System.Boolean DH3_2;

        public System.Boolean DH3_3;

        public System.Boolean DH3_4;

        public System.Boolean DH3_5;

        public System.Boolean DH3_6;

        /// <summary>
        /// DH4_1 to DH4_3 are the only strings inside the flag run, so unlike their boolean
        /// neighbours they start as null, and Equals treats null and an empty string as different
        /// values.
        /// </summary>
        public System.String DH4_1;

        public System.String DH4_2;

        public System.String DH4_3;

        public System.Boolean R1_1;

        public System.Boolean R1_2;

        public System.Boolean R1_3;

        public System.Boolean R1_4;

        public System.Boolean R1_5;

        public System.Boolean R1_6;

        public System.Boolean R1_7;

        public System.Boolean R1_8;

        public System.Boolean R1_9;

        public System.Boolean R1_10;

        public System.Boolean R2_1;

        public System.Boolean R2_2;

        public System.Boolean R2_3;

        public System.Boolean R2_4;

        public System.Boolean R2_5;

        public System.Boolean R2_6;

        public System.Boolean R2_7;

        /// <summary>
        /// R2_7a sits between R2_7 and R2_8, and the copy constructor and Equals keep that same
        /// position, so the three lists can still be checked against each other line by line.
        /// </summary>
        public System.Boolean R2_7a;

        public System.Boolean R2_8;

        public System.Boolean R2_9;

        public System.Boolean R2_10;

        public System.Boolean R2_11;

        public System.Boolean R2_12;

        public System.Boolean R2_13;

        public System.Boolean R2_14;

        public System.Boolean R2_15;

        public System.Boolean R2_16;

        public System.Boolean R2_17;

        public System.Boolean R3_1;

        public System.Boolean R3_2;

        public System.Boolean R3_3;

        public System.Boolean R3_4;

        public System.Boolean R3_5;

        public System.Boolean R3_6;

        public System.Boolean R3_7;

        public System.Boolean R3_8;

        public System.Boolean R3_9;

        public System.Boolean R3_10;

        /// <summary>
        /// R3_10a follows R3_10 in the same way, and both the copy and the comparison handle it
        /// straight after R3_10.
        /// </summary>
        public System.Boolean R3_10a;

        public System.Boolean R4_1;

        public System.Boolean R4_2;

        public System.Boolean R4_3;

        public System.Boolean R4_4;

        public System.Boolean R4_5;

        public System.Boolean R4_6;

        public System.Boolean R4_7;

        public System.Boolean R4_8;

        public System.Boolean R4_9;

        public System.Boolean R4_10;

        public System.Boolean R4_11;

        public System.Boolean R5_1;

        public System.Boolean R6_1;

        public System.Boolean R6_2;

        public System.Boolean R6_3;

        public System.Boolean R6_4;

        public System.Boolean R6_5;

        public System.Boolean R6_6;

        public System.Boolean R6_7;

        public System.Boolean R6_8;

        public System.Boolean R7_1;

        public System.Boolean R7_2;

        public System.Boolean R7_3;

        public System.Boolean R7_4;

        public System.Boolean R7_5;

        public System.Boolean R7_6;

        public System.Boolean R7_7;

        public System.Boolean R7_8;

        public System.Boolean R7_9;

        /// <summary>
        /// The remaining flags follow the same pattern as the R and DH groups: public booleans that
        /// start false, each with one matching copy line and one matching comparison line.
        /// </summary>
        public System.Boolean Man4aOption1a;

        public System.Boolean Man4aOption1b;

        public System.Boolean Ene1aOption1;

        public System.Boolean Ene1aOption2;

        public System.Boolean Ene1bOption1;

        public System.Boolean Ene1bOption2;

        public System.Boolean Ene1bOption3;

        public System.Boolean Ene1c;

        public System.Boolean Ene1d;

        public System.Boolean Ene1eOption1;

        public System.Boolean Ene1eOption2;

        public System.Boolean Ene1eOption3;

        public System.Boolean Ene1f;

        public System.Boolean Ene2a;

        public System.Boolean Ene2b;

        public System.Boolean Ene2c;

        public System.Boolean Ene2d;

        public System.Boolean Ene3aOption1;

        public System.Boolean Ene3aOption2;

        public System.Boolean Ene5a;

        public System.Boolean Ene6a;

        public System.Boolean Ene6b;

        public System.Boolean Pol1aOption1;

        public System.Boolean Wat1a;

        public System.Boolean Wat1b;

        public System.Boolean Wat1cOption1;

        public System.Boolean Wat1cOption2;

        public System.Boolean Wat1cOption3;

        public System.Boolean Wat1d;

        public System.Boolean Wat1e;

        public System.Boolean Wat1f;

        public System.Boolean Wat1g;

        public System.Boolean Wat1h;

        public System.Boolean Wat1i;

        public System.Boolean Wat2a;

        public System.Boolean Hea1a;

        public System.Boolean Hea2a;

        public System.Boolean Hea3aOption1;

        public System.Boolean Hea3aOption2;

        public System.Boolean Hea3aOption3;

        public System.Boolean Hea3aOption4;

        /// <summary>
        /// A new instance keeps the runtime defaults: 0 for the Int16, Int32 and Double fields,
        /// false for the Boolean fields and null for the String fields. So two newly constructed
        /// instances compare equal under Equals and give the same hash.
        /// </summary>
        public RatesData()
        {
        }
        
        /// <summary>
        /// The source o must not be null, because reading its first field would then throw a
        /// NullReferenceException before anything is copied. Every field is a Boolean, number or
        /// String, and strings cannot be changed in place. So the copy shares no state with o that
        /// a later assignment to either object could alter.
        /// </summary>
        public RatesData(RatesData o)
        {
            // Deep copy all values from source object
            ActionType = o.ActionType;
            // The four category codes are copied as plain Int32 values, so a category left unset
            // on the source stays 0 on the copy.
            Category1Code = o.Category1Code;
            Category2Code = o.Category2Code;
            Category3Code = o.Category3Code;
            Category4Code = o.Category4Code;
            // Cost, OriginalCost and CyclicalCost are Double values copied unchanged, so a NaN or
            // infinity in the source is carried into the copy.
            Cost = o.Cost;
            Description = o.Description;
            DetrComponentCode = o.DetrComponentCode;
            DetrPriority = o.DetrPriority;
            EnergyLinkCode = o.EnergyLinkCode;
            Life = o.Life;
            OriginalCost = o.OriginalCost;
            OriginalLife = o.OriginalLife;
            RatesDataCode = o.RatesDataCode;
            RatesHeaderCode = o.RatesHeaderCode;
            UOM = o.UOM;
            // The cyclical setting and its cost and frequency are copied separately. A copy
            // therefore keeps CyclicalCost and CyclicalFrequency even when
            // RequiresCyclicalMaintenance is false.
            RequiresCyclicalMaintenance = o.RequiresCyclicalMaintenance;
            CyclicalCost = o.CyclicalCost;
            CyclicalFrequency = o.CyclicalFrequency;
            DHLinkCode = o.DHLinkCode;
            WHQSLinkCode = o.WHQSLinkCode;
            DH1_1 = o.DH1_1;
            DH1_2 = o.DH1_2;
            DH1_3 = o.DH1_3;
            DH1_4 = o.DH1_4;
            DH1_5 = o.DH1_5;
            DH1_6 = o.DH1_6;
            DH1_7 = o.DH1_7;
            DH1_8 = o.DH1_8;
            DH1_9 = o.DH1_9;
            DH2Key1 = o.DH2Key1;
            DH2Key2 = o.DH2Key2;
            DH2Key3 = o.DH2Key3;
            DH2Key4 = o.DH2Key4;
            DH2Key5 = o.DH2Key5;
            DH2Key6 = o.DH2Key6;
            DH2Key7 = o.DH2Key7;
            DH2Key8 = o.DH2Key8;
            DH2Key9 = o.DH2Key9;
            DH2Key10 = o.DH2Key10;
            DH2Key11 = o.DH2Key11;
            DH2Other1 = o.DH2Other1;
            DH2Other2 = o.DH2Other2;
            DH2Other3 = o.DH2Other3;
            DH3_1 = o.DH3_1;
            DH3_2 = o.DH3_2;
            DH3_3 = o.DH3_3;
            DH3_4 = o.DH3_4;
            DH3_5 = o.DH3_5;
            DH3_6 = o.DH3_6;
            // The DH4 strings are copied by reference, which gives the copy the same text because
            // strings are immutable.
            DH4_1 = o.DH4_1;
            DH4_2 = o.DH4_2;
            DH4_3 = o.DH4_3;
            R1_1 = o.R1_1;
            R1_2 = o.R1_2;
            R1_3 = o.R1_3;
            R1_4 = o.R1_4;
            R1_5 = o.R1_5;
            R1_6 = o.R1_6;
            R1_7 = o.R1_7;
            R1_8 = o.R1_8;
            R1_9 = o.R1_9;
            R1_10 = o.R1_10;
            R2_1 = o.R2_1;
            R2_2 = o.R2_2;
            R2_3 = o.R2_3;
            R2_4 = o.R2_4;
            R2_5 = o.R2_5;
            R2_6 = o.R2_6;
            R2_7 = o.R2_7;
            R2_7a = o.R2_7a;
            R2_8 = o.R2_8;
            R2_9 = o.R2_9;
            R2_10 = o.R2_10;
            R2_11 = o.R2_11;
            R2_12 = o.R2_12;
            R2_13 = o.R2_13;
            R2_14 = o.R2_14;
            R2_15 = o.R2_15;
            R2_16 = o.R2_16;
            R2_17 = o.R2_17;
            R3_1 = o.R3_1;
            R3_2 = o.R3_2;
            R3_3 = o.R3_3;
            R3_4 = o.R3_4;
            R3_5 = o.R3_5;
            R3_6 = o.R3_6;
            R3_7 = o.R3_7;
            R3_8 = o.R3_8;
            R3_9 = o.R3_9;
            R3_10 = o.R3_10;
            R3_10a = o.R3_10a;
            R4_1 = o.R4_1;
            R4_2 = o.R4_2;
            R4_3 = o.R4_3;
            R4_4 = o.R4_4;
            R4_5 = o.R4_5;
            R4_6 = o.R4_6;
            R4_7 = o.R4_7;
            R4_8 = o.R4_8;
            R4_9 = o.R4_9;
            R4_10 = o.R4_10;
            R4_11 = o.R4_11;
            R5_1 = o.R5_1;
            R6_1 = o.R6_1;
            R6_2 = o.R6_2;
            R6_3 = o.R6_3;
            R6_4 = o.R6_4;
            R6_5 = o.R6_5;
            R6_6 = o.R6_6;
            R6_7 = o.R6_7;
            R6_8 = o.R6_8;
            R7_1 = o.R7_1;
            R7_2 = o.R7_2;
            R7_3 = o.R7_3;
            R7_4 = o.R7_4;
            R7_5 = o.R7_5;
            R7_6 = o.R7_6;
            R7_7 = o.R7_7;
            R7_8 = o.R7_8;
            R7_9 = o.R7_9;
            Man4aOption1a = o.Man4aOption1a;
            Man4aOption1b = o.Man4aOption1b;
            Ene1aOption1 = o.Ene1aOption1;
            Ene1aOption2 = o.Ene1aOption2;
            Ene1bOption1 = o.Ene1bOption1;
            Ene1bOption2 = o.Ene1bOption2;
            Ene1bOption3 = o.Ene1bOption3;
            Ene1c = o.Ene1c;
            Ene1d = o.Ene1d;
            Ene1eOption1 = o.Ene1eOption1;
            Ene1eOption2 = o.Ene1eOption2;
            Ene1eOption3 = o.Ene1eOption3;
            Ene1f = o.Ene1f;
            Ene2a = o.Ene2a;
            Ene2b = o.Ene2b;
            Ene2c = o.Ene2c;
            Ene2d = o.Ene2d;
            Ene3aOption1 = o.Ene3aOption1;
            Ene3aOption2 = o.Ene3aOption2;
            Ene5a = o.Ene5a;
            Ene6a = o.Ene6a;
            Ene6b = o.Ene6b;
            Pol1aOption1 = o.Pol1aOption1;
            Wat1a = o.Wat1a;
            Wat1b = o.Wat1b;
            Wat1cOption1 = o.Wat1cOption1;
            Wat1cOption2 = o.Wat1cOption2;
            Wat1cOption3 = o.Wat1cOption3;
            Wat1d = o.Wat1d;
            Wat1e = o.Wat1e;
            Wat1f = o.Wat1f;
            Wat1g = o.Wat1g;
            Wat1h = o.Wat1h;
            Wat1i = o.Wat1i;
            Wat2a = o.Wat2a;
            Hea1a = o.Hea1a;
            Hea2a = o.Hea2a;
            Hea3aOption1 = o.Hea3aOption1;
            Hea3aOption2 = o.Hea3aOption2;
            Hea3aOption3 = o.Hea3aOption3;
            Hea3aOption4 = o.Hea3aOption4;
        }

        /// <summary>
        /// Method to return a copy of this object instance
        /// </summary>
        public object Clone()
        {
            // Clone returns object, so callers must cast the result, for example
            // (RatesData)rates.Clone(). The result is a new instance built by the copy
            // constructor, so it is never the same reference as this object.
            return new RatesData(this);
        }

        /// <summary>
        /// Method to compare this object with another
        ///   return true if all fields have equivalent values, otherwise false
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument is never equal to this instance.
            if (obj == null) {
                return false;
            }

            // Attempt cast
            RatesData t;
            try {
                // The cast succeeds for a RatesData or any class derived from it, and a derived
                // instance is then compared only on the fields declared here. The object passed in
                // is never cast to anything else.
                t = (RatesData) obj;
            } catch {
                // Any other type makes the cast throw InvalidCastException, which ends here as
                // false. For example, a RatesHeader whose RatesHeaderCode matches still never
                // equals a RatesData.
                return false;
            }

            // Check each field for equivalence
            if (this.ActionType != t.ActionType) return false;
            // The fields are compared in declaration order, and the method returns at the first
            // difference. So a mismatch in an early code field costs one comparison, while two
            // equal objects go through every field.
            if (this.Category1Code != t.Category1Code) return false;
            if (this.Category2Code != t.Category2Code) return false;
            if (this.Category3Code != t.Category3Code) return false;
            if (this.Category4Code != t.Category4Code) return false;
            // Double values are compared for exact equality, so 0.1 + 0.2 and 0.3 count as
            // different costs. A NaN Cost makes this check fail even against a clone of the same
            // object, because NaN never equals itself.
            if (this.Cost != t.Cost) return false;
            if (this.Description != t.Description) return false;
            if (this.DetrComponentCode != t.DetrComponentCode) return false;
            if (this.DetrPriority != t.DetrPriority) return false;
            if (this.EnergyLinkCode != t.EnergyLinkCode) return false;
            if (this.Life != t.Life) return false;
            // OriginalCost follows the same exact-equality rule as Cost, so any rounding
            // difference between two computed values makes the records unequal.
            if (this.OriginalCost != t.OriginalCost) return false;
            if (this.OriginalLife != t.OriginalLife) return false;
            if (this.RatesDataCode != t.RatesDataCode) return false;
            if (this.RatesHeaderCode != t.RatesHeaderCode) return false;
            // Strings are compared by value with an ordinal, case-sensitive check, so a UOM of
            // "m2" differs from "M2", while two null values count as equal.
            if (this.UOM != t.UOM) return false;
            if (this.RequiresCyclicalMaintenance != t.RequiresCyclicalMaintenance) return false;
            // CyclicalCost is compared even when RequiresCyclicalMaintenance is false on both
            // sides. So two records with cyclical maintenance turned off can still differ because
            // of a leftover cost.
            if (this.CyclicalCost != t.CyclicalCost) return false;
            if (this.CyclicalFrequency != t.CyclicalFrequency) return false;
            // The comparisons from here on follow the order of the declarations and of the copy
            // constructor, with one check for each field.
            if (this.DHLinkCode != t.DHLinkCode) return false;
            if (this.WHQSLinkCode != t.WHQSLinkCode) return false;
            if (this.DH1_1 != t.DH1_1) return false;
            if (this.DH1_2 != t.DH1_2) return false;
            if (this.DH1_3 != t.DH1_3) return false;
            if (this.DH1_4 != t.DH1_4) return false;
            if (this.DH1_5 != t.DH1_5) return false;
            if (this.DH1_6 != t.DH1_6) return false;
            if (this.DH1_7 != t.DH1_7) return false;
            if (this.DH1_8 != t.DH1_8) return false;
            if (this.DH1_9 != t.DH1_9) return false;
            if (this.DH2Key1 != t.DH2Key1) return false;
            if (this.DH2Key2 != t.DH2Key2) return false;
            if (this.DH2Key3 != t.DH2Key3) return false;
            if (this.DH2Key4 != t.DH2Key4) return false;
            if (this.DH2Key5 != t.DH2Key5) return false;
            if (this.DH2Key6 != t.DH2Key6) return false;
            if (this.DH2Key7 != t.DH2Key7) return false;
            if (this.DH2Key8 != t.DH2Key8) return false;
            if (this.DH2Key9 != t.DH2Key9) return false;
            if (this.DH2Key10 != t.DH2Key10) return false;
            if (this.DH2Key11 != t.DH2Key11) return false;
            if (this.DH2Other1 != t.DH2Other1) return false;
            if (this.DH2Other2 != t.DH2Other2) return false;
            if (this.DH2Other3 != t.DH2Other3) return false;
            if (this.DH3_1 != t.DH3_1) return false;
            if (this.DH3_2 != t.DH3_2) return false;
            if (this.DH3_3 != t.DH3_3) return false;
            if (this.DH3_4 != t.DH3_4) return false;
            if (this.DH3_5 != t.DH3_5) return false;
            if (this.DH3_6 != t.DH3_6) return false;
            // The three DH4 strings are compared by value like the other strings, so null and an
            // empty string count as different here too.
            if (this.DH4_1 != t.DH4_1) return false;
            if (this.DH4_2 != t.DH4_2) return false;
            if (this.DH4_3 != t.DH4_3) return false;
            if (this.R1_1 != t.R1_1) return false;
            if (this.R1_2 != t.R1_2) return false;
            if (this.R1_3 != t.R1_3) return false;
            if (this.R1_4 != t.R1_4) return false;
            if (this.R1_5 != t.R1_5) return false;
            if (this.R1_6 != t.R1_6) return false;
            if (this.R1_7 != t.R1_7) return false;
            if (this.R1_8 != t.R1_8) return false;
            if (this.R1_9 != t.R1_9) return false;
            if (this.R1_10 != t.R1_10) return false;
            if (this.R2_1 != t.R2_1) return false;
            if (this.R2_2 != t.R2_2) return false;
            if (this.R2_3 != t.R2_3) return false;
            if (this.R2_4 != t.R2_4) return false;
            if (this.R2_5 != t.R2_5) return false;
            if (this.R2_6 != t.R2_6) return false;
            if (this.R2_7 != t.R2_7) return false;
            if (this.R2_7a != t.R2_7a) return false;
            if (this.R2_8 != t.R2_8) return false;
            if (this.R2_9 != t.R2_9) return false;
            if (this.R2_10 != t.R2_10) return false;
            if (this.R2_11 != t.R2_11) return false;
            if (this.R2_12 != t.R2_12) return false;
            if (this.R2_13 != t.R2_13) return false;
            if (this.R2_14 != t.R2_14) return false;
            if (this.R2_15 != t.R2_15) return false;
            if (this.R2_16 != t.R2_16) return false;
            if (this.R2_17 != t.R2_17) return false;
            if (this.R3_1 != t.R3_1) return false;
            if (this.R3_2 != t.R3_2) return false;
            if (this.R3_3 != t.R3_3) return false;
            if (this.R3_4 != t.R3_4) return false;
            if (this.R3_5 != t.R3_5) return false;
            if (this.R3_6 != t.R3_6) return false;
            if (this.R3_7 != t.R3_7) return false;
            if (this.R3_8 != t.R3_8) return false;
            if (this.R3_9 != t.R3_9) return false;
            if (this.R3_10 != t.R3_10) return false;
            if (this.R3_10a != t.R3_10a) return false;
            if (this.R4_1 != t.R4_1) return false;
            if (this.R4_2 != t.R4_2) return false;
            if (this.R4_3 != t.R4_3) return false;
            if (this.R4_4 != t.R4_4) return false;
            if (this.R4_5 != t.R4_5) return false;
            if (this.R4_6 != t.R4_6) return false;
            if (this.R4_7 != t.R4_7) return false;
            if (this.R4_8 != t.R4_8) return false;
            if (this.R4_9 != t.R4_9) return false;
            if (this.R4_10 != t.R4_10) return false;
            if (this.R4_11 != t.R4_11) return false;
            // R5_1 is the only field in its numbered group, and it is compared between R4_11 and
            // R6_1, matching its place in the declarations.
            if (this.R5_1 != t.R5_1) return false;
            if (this.R6_1 != t.R6_1) return false;
            if (this.R6_2 != t.R6_2) return false;
            if (this.R6_3 != t.R6_3) return false;
            if (this.R6_4 != t.R6_4) return false;
            if (this.R6_5 != t.R6_5) return false;
            if (this.R6_6 != t.R6_6) return false;
            if (this.R6_7 != t.R6_7) return false;
            if (this.R6_8 != t.R6_8) return false;
            if (this.R7_1 != t.R7_1) return false;
            if (this.R7_2 != t.R7_2) return false;
            if (this.R7_3 != t.R7_3) return false;
            if (this.R7_4 != t.R7_4) return false;
            if (this.R7_5 != t.R7_5) return false;
            if (this.R7_6 != t.R7_6) return false;
            if (this.R7_7 != t.R7_7) return false;
            if (this.R7_8 != t.R7_8) return false;
            if (this.R7_9 != t.R7_9) return false;
            // The named option flags are compared one by one like the numbered ones. Any single
            // flag that differs makes the whole result false, however many other flags agree.
            if (this.Man4aOption1a != t.Man4aOption1a) return false;
            if (this.Man4aOption1b != t.Man4aOption1b) return false;
            if (this.Ene1aOption1 != t.Ene1aOption1) return false;
            if (this.Ene1aOption2 != t.Ene1aOption2) return false;
            if (this.Ene1bOption1 != t.Ene1bOption1) return false;
            if (this.Ene1bOption2 != t.Ene1bOption2) return false;
            if (this.Ene1bOption3 != t.Ene1bOption3) return false;
            if (this.Ene1c != t.Ene1c) return false;
            if (this.Ene1d != t.Ene1d) return false;
            if (this.Ene1eOption1 != t.Ene1eOption1) return false;
            if (this.Ene1eOption2 != t.Ene1eOption2) return false;
            if (this.Ene1eOption3 != t.Ene1eOption3) return false;
            if (this.Ene1f != t.Ene1f) return false;
            if (this.Ene2a != t.Ene2a) return false;
            if (this.Ene2b != t.Ene2b) return false;
            if (this.Ene2c != t.Ene2c) return false;
            if (this.Ene2d != t.Ene2d) return false;
            if (this.Ene3aOption1 != t.Ene3aOption1) return false;
            if (this.Ene3aOption2 != t.Ene3aOption2) return false;
            if (this.Ene5a != t.Ene5a) return false;
            if (this.Ene6a != t.Ene6a) return false;
            if (this.Ene6b != t.Ene6b) return false;
            if (this.Pol1aOption1 != t.Pol1aOption1) return false;
            if (this.Wat1a != t.Wat1a) return false;
            if (this.Wat1b != t.Wat1b) return false;
            if (this.Wat1cOption1 != t.Wat1cOption1) return false;
            if (this.Wat1cOption2 != t.Wat1cOption2) return false;
            if (this.Wat1cOption3 != t.Wat1cOption3) return false;
            if (this.Wat1d != t.Wat1d) return false;
            if (this.Wat1e != t.Wat1e) return false;
            if (this.Wat1f != t.Wat1f) return false;
            if (this.Wat1g != t.Wat1g) return false;
            if (this.Wat1h != t.Wat1h) return false;
            if (this.Wat1i != t.Wat1i) return false;
            if (this.Wat2a != t.Wat2a) return false;
            if (this.Hea1a != t.Hea1a) return false;
            if (this.Hea2a != t.Hea2a) return false;
            if (this.Hea3aOption1 != t.Hea3aOption1) return false;
            if (this.Hea3aOption2 != t.Hea3aOption2) return false;
            if (this.Hea3aOption3 != t.Hea3aOption3) return false;
            if (this.Hea3aOption4 != t.Hea3aOption4) return false;

            // This line is reached only when every listed field matches. An object compared with
            // itself therefore returns true, unless one of its Double fields holds NaN.
            return true;
        }

        /// <summary>
        /// Needed to suppress compiler warning.i.e. it is almost always necessary to
        ///   redefine the method of the base class in this case.
        /// </summary>
        public override int GetHashCode()
        {
            // The hash uses two of the fields that Equals compares, so equal objects hash alike.
            return unchecked(RatesDataCode * 397 ^ RatesHeaderCode);
        }
    }
}
