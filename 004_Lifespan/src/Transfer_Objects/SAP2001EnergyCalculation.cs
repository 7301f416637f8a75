/*
 * Holds one record of energy-calculation values as public fields of type double, short, int and
 * bool. No code here derives one value from another: each field holds what a caller stored. The
 * copy constructor copies each field, and Clone wraps it. Every field is a value type, so a copy
 * shares no state with its source. Equals compares the fields one by one with exact equality,
 * while GetHashCode mixes only PropertyCode and EnergyCode. A new field must be added to the copy
 * constructor and to Equals, or clones and comparisons will leave it out without any error.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Clone is the only ICloneable member, and it returns object, so callers must cast the result;
    /// the copy constructor gives the same copy already typed. The class is not sealed. A derived
    /// type inherits Clone, Equals and GetHashCode, and all three read only the fields declared
    /// here.
    /// </summary>
    public class SAP2001EnergyCalculation : ICloneable
    {
        /// <summary>
        /// Fields are public and writable with no checks, so any range or sign a value must keep is
        /// up to the code that sets it. Nothing here rejects negative, NaN or infinite doubles.
        /// Declarations run roughly alphabetically, and the copy constructor and Equals walk them
        /// in the same sequence, so a missing entry shows up when the three lists are read side by
        /// side.
        /// </summary>
        public double CarbonIndex;
        public double CarbonValue;
        public double CO2Emissions;
        /// <summary>
        /// Price fields are plain doubles with no unit or currency attached in code. This class
        /// does no arithmetic with them, so any rounding or scaling happens wherever they are set
        /// or read.
        /// </summary>
        public double CommunityBoilerPrice;
        public double CommunityBoilerWaterPrice;
        public double CommunityCHPprice;
        public double CommunityCHPwaterPrice;
        public double CommunityField100;
        /// <summary>
        /// Declared short, unlike the double CommunityField100 above it, so it holds only whole
        /// numbers from -32768 to 32767. Storing a double here needs an explicit cast, and the cast
        /// drops the fraction: 71.8 becomes 71.
        /// </summary>
        public short CommunityField100adjusted;
        public double CommunityField82;
        public double CommunityField83;
        public double CommunityField84;
        public double CommunityField85;
        public double CommunityField86;
        public double CommunityField87;
        public double CommunityField88;
        public double CommunityField89;
        public double CommunityField90;
        public double CommunityField91;
        public double CommunityField92;
        public double CommunityField93;
        /// <summary>
        /// The lettered fields CommunityField93a and CommunityField94a are separate values. No
        /// member sums them with, or checks them against, CommunityField93 or CommunityField94.
        /// </summary>
        public double CommunityField93a;
        public double CommunityField94;
        public double CommunityField94a;
        public double CommunityField95;
        public double CommunityField96;
        public double CommunityField97;
        public double CommunityField98;
        public double CommunityField99;
        public double CommunityOffPeakPrice;
        public double CommunityOnPeakPrice;
        public double CommunityPumpFanPrice;
        public double ConventionalField100;
        /// <summary>
        /// Short like its community counterpart, so the same whole-number range and truncating cast
        /// apply. Equals compares it as an integer, so matching values never depend on
        /// floating-point rounding.
        /// </summary>
        public short ConventionalField100adjusted;
        public double ConventionalField82;
        public double ConventionalField83;
        /// <summary>
        /// ConventionalField84 is short while CommunityField84 is double. Code that moves values
        /// between the conventional and community sets must cast this one field, and the fraction
        /// is lost on the way in.
        /// </summary>
        public short ConventionalField84;
        public double ConventionalField85;
        public double ConventionalField86;
        public double ConventionalField87;
        /// <summary>
        /// ConventionalField87a to ConventionalField87e are independent doubles. Nothing here keeps
        /// them consistent with ConventionalField87 or with each other.
        /// </summary>
        public double ConventionalField87a;
        public double ConventionalField87b;
        public double ConventionalField87c;
        public double ConventionalField87d;
        public double ConventionalField87e;
        public double ConventionalField88;
        public double ConventionalField89;
        public double ConventionalField90;
        public double ConventionalField91;
        public double ConventionalField92;
        public double ConventionalField93;
        public double ConventionalField94;
        public double ConventionalField95;
        public double ConventionalField96;
        public double ConventionalField97;
        public double ConventionalField98;
        public double ConventionalField99;
        /// <summary>
        /// The conventional price fields parallel the community ones but are not the same set:
        /// fuel, secondary and water prices appear only on the conventional side, and boiler and
        /// CHP prices only on the community side.
        /// </summary>
        public double ConventionalFuelPrice;
        public double ConventionalOffPeakPrice;
        public double ConventionalOnPeakPrice;
        public double ConventionalPumpFanPrice;
        public double ConventionalSecondaryPrice;
        public double ConventionalWaterPrice;
        /// <summary>
        /// The four AverageUValue fields are stored averages. This class holds no per-element
        /// values to average from, so the stored number is taken as given.
        /// </summary>
        public double DoorsAverageUValue;
        /// <summary>
        /// A bool defaults to false under the parameterless constructor, so an unset value cannot
        /// be told apart from an explicit false. The class keeps no separate flag for that case.
        /// </summary>
        public bool ElementalCompliance;
        /// <summary>
        /// EnergyCode is one of the two inputs to GetHashCode. If it changes while the object is a
        /// key in a Dictionary or a member of a HashSet, the hash moves and lookups for that object
        /// then miss.
        /// </summary>
        public int EnergyCode;
        public double EnergyCost;
        public double Field10;
        public double Field101;
        /// <summary>
        /// Field101 to Field107 each have a CHP companion, but only 101 to 104 and 108 to 113 carry
        /// Energy and Factor companions. Each companion is a separate stored value that nothing
        /// here keeps in step with its base field.
        /// </summary>
        public double Field101CHP;
        public double Field101Energy;
        public short Field101Factor;
        public double Field102;
        public double Field102CHP;
        public double Field102Energy;
        public short Field102Factor;
        public double Field103;
        public double Field103CHP;
        public double Field103Energy;
        public short Field103Factor;
        public double Field104;
        public double Field104CHP;
        public double Field104Energy;
        public short Field104Factor;
        public double Field105;
        public double Field105CHP;
        public double Field106;
        public double Field106CHP;
        public double Field107;
        /// <summary>
        /// Adjusted variants exist as doubles for Field107 and Field116, and as shorts for the two
        /// Field100 fields. The adjusted value is stored, not computed, so it can differ from its
        /// base field without any error.
        /// </summary>
        public double Field107Adjusted;
        public double Field107CHP;
        public double Field108;
        public double Field108Energy;
        /// <summary>
        /// The Factor fields from 101 to 113 are short, except Field108Factor and Field111Factor,
        /// which are double; the Field56 to Field64 Factor fields are double as well. Code that
        /// reads Factor fields generically must not assume one type across the set.
        /// </summary>
        public double Field108Factor;
        public double Field109;
        public double Field109Energy;
        public short Field109Factor;
        public double Field10a;
        /// <summary>
        /// Field7, Field8, Field9, Field9a, Field11, Field16, Field53a and Field80 are short among
        /// otherwise double numbered fields. They take whole numbers in short range only, and
        /// assigning a computed double to them needs a cast.
        /// </summary>
        public short Field11;
        public double Field110;
        public double Field110Energy;
        public short Field110Factor;
        public double Field111;
        public double Field111Energy;
        public double Field111Factor;
        public double Field112;
        public double Field112Energy;
        public short Field112Factor;
        public double Field113;
        public double Field113Energy;
        public short Field113Factor;
        public double Field114;
        public double Field115;
        public double Field116;
        public double Field116Adjusted;
        public double Field12;
        public double Field13;
        public double Field14;
        public double Field15;
        public short Field16;
        public double Field17;
        public double Field18;
        public double Field19;
        /// <summary>
        /// The a/b pairs for fields 1 to 4 are stored side by side with no relation enforced
        /// between the two halves of a pair.
        /// </summary>
        public double Field1a;
        public double Field1b;
        public double Field20;
        public double Field21;
        public double Field22;
        public double Field23;
        public double Field24;
        public double Field25;
        public double Field26;
        public double Field27;
        public double Field28;
        public double Field29;
        public double Field2a;
        public double Field2b;
        public double Field30;
        public double Field31;
        public double Field32;
        public double Field33;
        public double Field34;
        public double Field35;
        public double Field36;
        public double Field37;
        public double Field38;
        public double Field39;
        public double Field3a;
        public double Field3b;
        public double Field40;
        public double Field41;
        public double Field41a;
        public double Field42;
        public double Field43;
        public double Field44;
        public double Field45;
        public double Field46;
        public double Field47;
        public double Field48;
        public double Field49;
        public double Field4a;
        public double Field4b;
        public double Field5;
        public double Field50;
        public double Field51;
        public double Field52;
        public double Field53;
        public short Field53a;
        public double Field54;
        public double Field55;
        public double Field56;
        /// <summary>
        /// Field56 to Field64 each come with Area, Factor and Flux companions: Area and Factor are
        /// double and Flux is short. All four are stored independently. For example, Field56Area
        /// 10.0 and Field56Factor 1.5 can sit beside any Field56 value, because no member checks a
        /// product of them.
        /// </summary>
        public double Field56Area;
        public double Field56Factor;
        /// <summary>
        /// Flux is short in each of these groups, so it compares exactly in Equals while the Area
        /// and Factor doubles beside it are subject to floating-point exactness.
        /// </summary>
        public short Field56Flux;
        public double Field57;
        public double Field57Area;
        public double Field57Factor;
        public short Field57Flux;
        public double Field58;
        public double Field58Area;
        public double Field58Factor;
        public short Field58Flux;
        public double Field59;
        public double Field59Area;
        public double Field59Factor;
        public short Field59Flux;
        public double Field6;
        public double Field60;
        public double Field60Area;
        public double Field60Factor;
        public short Field60Flux;
        public double Field61;
        public double Field61Area;
        public double Field61Factor;
        public short Field61Flux;
        public double Field62;
        public double Field62Area;
        public double Field62Factor;
        public short Field62Flux;
        public double Field63;
        public double Field63Area;
        public double Field63Factor;
        public short Field63Flux;
        public double Field64;
        /// <summary>
        /// Field64a is a fifth companion that only the Field64 group has. Code that loops over the
        /// groups from 56 to 64 with a common pattern must handle it separately.
        /// </summary>
        public double Field64a;
        public double Field64Area;
        public double Field64Factor;
        public short Field64Flux;
        public double Field65;
        public double Field66;
        public double Field67;
        public double Field68;
        public double Field69;
        public short Field7;
        public double Field70;
        public double Field71;
        public double Field71a;
        public double Field72;
        public double Field73;
        public double Field74;
        public double Field75;
        public double Field76;
        public double Field77;
        public double Field78;
        public double Field79;
        public short Field8;
        public short Field80;
        public double Field81;
        public short Field9;
        public short Field9a;
        /// <summary>
        /// PropertyCode is the other input to GetHashCode and is multiplied by 397 there. The same
        /// rule applies as for EnergyCode: do not change it while the object is stored in a
        /// hash-based collection.
        /// </summary>
        public int PropertyCode;
        public double RoofsAverageUValue;
        /// <summary>
        /// SAPrating is short and SAPvalue is double, and no member rounds one into the other. A
        /// rating of 72 beside a value of 71.6 is kept exactly as given.
        /// </summary>
        public short SAPrating;
        public double SAPvalue;
        public double WallsAverageUValue;
        public double WindowsAverageUValue;

        #region Constructors

        /// <summary>
        /// Leaves every field at its default: 0 for numbers and false for ElementalCompliance. Two
        /// fresh objects are therefore Equal, and each hashes to 0 because (0 * 397) ^ 0 is 0.
        /// </summary>
        public SAP2001EnergyCalculation()
        {
        }

        /// <summary>
        /// Copies each field of o into the new object in declaration order. Every field is a value
        /// type, so the copy is complete and independent, and later writes to either object do not
        /// show in the other.
        /// </summary>
        public SAP2001EnergyCalculation(SAP2001EnergyCalculation o)
        {
            // o must not be null: this first read of o throws NullReferenceException before any
            // field is set. A field declared in the class but missing from this list stays at its
            // default in every copy and every Clone.
            CarbonIndex = o.CarbonIndex;
            CarbonValue = o.CarbonValue;
            CO2Emissions = o.CO2Emissions;
            CommunityBoilerPrice = o.CommunityBoilerPrice;
            CommunityBoilerWaterPrice = o.CommunityBoilerWaterPrice;
            CommunityCHPprice = o.CommunityCHPprice;
            CommunityCHPwaterPrice = o.CommunityCHPwaterPrice;
            CommunityField100 = o.CommunityField100;
            CommunityField100adjusted = o.CommunityField100adjusted;
            CommunityField82 = o.CommunityField82;
            CommunityField83 = o.CommunityField83;
            CommunityField84 = o.CommunityField84;
            CommunityField85 = o.CommunityField85;
            CommunityField86 = o.CommunityField86;
            CommunityField87 = o.CommunityField87;
            CommunityField88 = o.CommunityField88;
            CommunityField89 = o.CommunityField89;
            CommunityField90 = o.CommunityField90;
            CommunityField91 = o.CommunityField91;
            CommunityField92 = o.CommunityField92;
            CommunityField93 = o.CommunityField93;
            CommunityField93a = o.CommunityField93a;
            CommunityField94 = o.CommunityField94;
            CommunityField94a = o.CommunityField94a;
            CommunityField95 = o.CommunityField95;
            CommunityField96 = o.CommunityField96;
            CommunityField97 = o.CommunityField97;
            CommunityField98 = o.CommunityField98;
            CommunityField99 = o.CommunityField99;
            CommunityOffPeakPrice = o.CommunityOffPeakPrice;
            CommunityOnPeakPrice = o.CommunityOnPeakPrice;
            CommunityPumpFanPrice = o.CommunityPumpFanPrice;
            ConventionalField100 = o.ConventionalField100;
            ConventionalField100adjusted = o.ConventionalField100adjusted;
            ConventionalField82 = o.ConventionalField82;
            ConventionalField83 = o.ConventionalField83;
            ConventionalField84 = o.ConventionalField84;
            ConventionalField85 = o.ConventionalField85;
            ConventionalField86 = o.ConventionalField86;
            ConventionalField87 = o.ConventionalField87;
            ConventionalField87a = o.ConventionalField87a;
            ConventionalField87b = o.ConventionalField87b;
            ConventionalField87c = o.ConventionalField87c;
            ConventionalField87d = o.ConventionalField87d;
            ConventionalField87e = o.ConventionalField87e;
            ConventionalField88 = o.ConventionalField88;
            ConventionalField89 = o.ConventionalField89;
            ConventionalField90 = o.ConventionalField90;
            ConventionalField91 = o.ConventionalField91;
            ConventionalField92 = o.ConventionalField92;
            ConventionalField93 = o.ConventionalField93;
            ConventionalField94 = o.ConventionalField94;
            ConventionalField95 = o.ConventionalField95;
            ConventionalField96 = o.ConventionalField96;
            ConventionalField97 = o.ConventionalField97;
            ConventionalField98 = o.ConventionalField98;
            ConventionalField99 = o.ConventionalField99;
            ConventionalFuelPrice = o.ConventionalFuelPrice;
            ConventionalOffPeakPrice = o.ConventionalOffPeakPrice;
            ConventionalOnPeakPrice = o.ConventionalOnPeakPrice;
            ConventionalPumpFanPrice = o.ConventionalPumpFanPrice;
            ConventionalSecondaryPrice = o.ConventionalSecondaryPrice;
            ConventionalWaterPrice = o.ConventionalWaterPrice;
            DoorsAverageUValue = o.DoorsAverageUValue;
            ElementalCompliance = o.ElementalCompliance;
            EnergyCode = o.EnergyCode;
            EnergyCost = o.EnergyCost;
            Field10 = o.Field10;
            Field101 = o.Field101;
            Field101CHP = o.Field101CHP;
            Field101Energy = o.Field101Energy;
            Field101Factor = o.Field101Factor;
            Field102 = o.Field102;
            Field102CHP = o.Field102CHP;
            Field102Energy = o.Field102Energy;
            Field102Factor = o.Field102Factor;
            Field103 = o.Field103;
            Field103CHP = o.Field103CHP;
            Field103Energy = o.Field103Energy;
            Field103Factor = o.Field103Factor;
            Field104 = o.Field104;
            Field104CHP = o.Field104CHP;
            Field104Energy = o.Field104Energy;
            Field104Factor = o.Field104Factor;
            Field105 = o.Field105;
            Field105CHP = o.Field105CHP;
            Field106 = o.Field106;
            Field106CHP = o.Field106CHP;
            Field107 = o.Field107;
            Field107Adjusted = o.Field107Adjusted;
            Field107CHP = o.Field107CHP;
            Field108 = o.Field108;
            Field108Energy = o.Field108Energy;
            Field108Factor = o.Field108Factor;
            Field109 = o.Field109;
            Field109Energy = o.Field109Energy;
            Field109Factor = o.Field109Factor;
            Field10a = o.Field10a;
            Field11 = o.Field11;
            Field110 = o.Field110;
            Field110Energy = o.Field110Energy;
            Field110Factor = o.Field110Factor;
            Field111 = o.Field111;
            Field111Energy = o.Field111Energy;
            Field111Factor = o.Field111Factor;
            Field112 = o.Field112;
            Field112Energy = o.Field112Energy;
            Field112Factor = o.Field112Factor;
            Field113 = o.Field113;
            Field113Energy = o.Field113Energy;
            Field113Factor = o.Field113Factor;
            Field114 = o.Field114;
            Field115 = o.Field115;
            Field116 = o.Field116;
            Field116Adjusted = o.Field116Adjusted;
            Field12 = o.Field12;
            Field13 = o.Field13;
            Field14 = o.Field14;
            Field15 = o.Field15;
            Field16 = o.Field16;
            Field17 = o.Field17;
            Field18 = o.Field18;
            Field19 = o.Field19;
            Field1a = o.Field1a;
            Field1b = o.Field1b;
            Field20 = o.Field20;
            Field21 = o.Field21;
            Field22 = o.Field22;
            Field23 = o.Field23;
            Field24 = o.Field24;
            Field25 = o.Field25;
            Field26 = o.Field26;
            Field27 = o.Field27;
            Field28 = o.Field28;
            Field29 = o.Field29;
            Field2a = o.Field2a;
            Field2b = o.Field2b;
            Field30 = o.Field30;
            Field31 = o.Field31;
            Field32 = o.Field32;
            Field33 = o.Field33;
            Field34 = o.Field34;
            Field35 = o.Field35;
            Field36 = o.Field36;
            Field37 = o.Field37;
            Field38 = o.Field38;
            Field39 = o.Field39;
            Field3a = o.Field3a;
            Field3b = o.Field3b;
            Field40 = o.Field40;
            Field41 = o.Field41;
            Field41a = o.Field41a;
            Field42 = o.Field42;
            Field43 = o.Field43;
            Field44 = o.Field44;
            Field45 = o.Field45;
            Field46 = o.Field46;
            Field47 = o.Field47;
            Field48 = o.Field48;
            Field49 = o.Field49;
            Field4a = o.Field4a;
            Field4b = o.Field4b;
            Field5 = o.Field5;
            Field50 = o.Field50;
            Field51 = o.Field51;
            Field52 = o.Field52;
            Field53 = o.Field53;
            Field53a = o.Field53a;
            Field54 = o.Field54;
            Field55 = o.Field55;
            Field56 = o.Field56;
            Field56Area = o.Field56Area;
            Field56Factor = o.Field56Factor;
            Field56Flux = o.Field56Flux;
            Field57 = o.Field57;
            Field57Area = o.Field57Area;
            Field57Factor = o.Field57Factor;
            Field57Flux = o.Field57Flux;
            Field58 = o.Field58;
            Field58Area = o.Field58Area;
            Field58Factor = o.Field58Factor;
            Field58Flux = o.Field58Flux;
            Field59 = o.Field59;
            Field59Area = o.Field59Area;
            Field59Factor = o.Field59Factor;
            Field59Flux = o.Field59Flux;
            Field6 = o.Field6;
            Field60 = o.Field60;
            Field60Area = o.Field60Area;
            Field60Factor = o.Field60Factor;
            Field60Flux = o.Field60Flux;
            Field61 = o.Field61;
            Field61Area = o.Field61Area;
            Field61Factor = o.Field61Factor;
            Field61Flux = o.Field61Flux;
            Field62 = o.Field62;
            Field62Area = o.Field62Area;
            Field62Factor = o.Field62Factor;
            Field62Flux = o.Field62Flux;
            Field63 = o.Field63;
            Field63Area = o.Field63Area;
            Field63Factor = o.Field63Factor;
            Field63Flux = o.Field63Flux;
            Field64 = o.Field64;
            Field64a = o.Field64a;
            Field64Area = o.Field64Area;
            Field64Factor = o.Field64Factor;
            Field64Flux = o.Field64Flux;
            Field65 = o.Field65;
            Field66 = o.Field66;
            Field67 = o.Field67;
            Field68 = o.Field68;
            Field69 = o.Field69;
            Field7 = o.Field7;
            Field70 = o.Field70;
            Field71 = o.Field71;
            Field71a = o.Field71a;
            Field72 = o.Field72;
            Field73 = o.Field73;
            Field74 = o.Field74;
            Field75 = o.Field75;
            Field76 = o.Field76;
            Field77 = o.Field77;
            Field78 = o.Field78;
            Field79 = o.Field79;
            Field8 = o.Field8;
            Field80 = o.Field80;
            Field81 = o.Field81;
            Field9 = o.Field9;
            Field9a = o.Field9a;
            // Copying PropertyCode and EnergyCode gives a clone the same hash as its source, so
            // the clone finds the same bucket in a hash-based collection.
            PropertyCode = o.PropertyCode;
            RoofsAverageUValue = o.RoofsAverageUValue;
            SAPrating = o.SAPrating;
            SAPvalue = o.SAPvalue;
            WallsAverageUValue = o.WallsAverageUValue;
            WindowsAverageUValue = o.WindowsAverageUValue;
        }
        #endregion

        #region ICloneable Members

        /// <summary>
        /// Delegates to the copy constructor, so Clone and that constructor produce the same field
        /// values. Called on an instance of a derived type, it still returns a plain
        /// SAP2001EnergyCalculation, without any fields the derived type adds.
        /// </summary>
        public object Clone()
        {
            return new SAP2001EnergyCalculation(this);
        }

        #endregion
        #region Methods

        /// <summary>
        /// Compares field by field with exact equality and stops at the first difference. A null
        /// argument returns false.
        /// </summary>
        public override bool Equals(Object obj)
        {
            // Null is rejected before the cast. Casting null to a class type succeeds, so without
            // this check the first field read below would throw NullReferenceException instead of
            // returning false.
            if (obj == null)
            {
                return false;
            }

            SAP2001EnergyCalculation tmp;
            // The cast in a try block turns an argument of any other type into false through the
            // caught InvalidCastException. An instance of a derived type passes the cast and is
            // compared on these fields alone.
            try
            {
                tmp = (SAP2001EnergyCalculation)obj;
            }
            catch
            {
                // The catch has no filter, so any exception from the cast ends in false. Comparing
                // with a string or a boxed number returns false here rather than throwing.
                return false;
            }

            // Each line returns at the first mismatch: a difference in CarbonIndex ends the method
            // at once, while fully equal objects pay for every comparison. Doubles are compared
            // with !=, so 0.0 and -0.0 match. A NaN in any double field makes the method return
            // false even when an object is compared with itself or its clone, because no reference
            // check comes first.
            if (this.CarbonIndex != tmp.CarbonIndex) return false;
            if (this.CarbonValue != tmp.CarbonValue) return false;
            if (this.CO2Emissions != tmp.CO2Emissions) return false;
            if (this.CommunityBoilerPrice != tmp.CommunityBoilerPrice) return false;
            if (this.CommunityBoilerWaterPrice != tmp.CommunityBoilerWaterPrice) return false;
            if (this.CommunityCHPprice != tmp.CommunityCHPprice) return false;
            if (this.CommunityCHPwaterPrice != tmp.CommunityCHPwaterPrice) return false;
            if (this.CommunityField100 != tmp.CommunityField100) return false;
            // Both sides are short, so they are promoted to int and compared as whole numbers,
            // with no rounding involved.
            if (this.CommunityField100adjusted != tmp.CommunityField100adjusted) return false;
            if (this.CommunityField82 != tmp.CommunityField82) return false;
            if (this.CommunityField83 != tmp.CommunityField83) return false;
            if (this.CommunityField84 != tmp.CommunityField84) return false;
            if (this.CommunityField85 != tmp.CommunityField85) return false;
            if (this.CommunityField86 != tmp.CommunityField86) return false;
            if (this.CommunityField87 != tmp.CommunityField87) return false;
            if (this.CommunityField88 != tmp.CommunityField88) return false;
            if (this.CommunityField89 != tmp.CommunityField89) return false;
            if (this.CommunityField90 != tmp.CommunityField90) return false;
            if (this.CommunityField91 != tmp.CommunityField91) return false;
            if (this.CommunityField92 != tmp.CommunityField92) return false;
            if (this.CommunityField93 != tmp.CommunityField93) return false;
            if (this.CommunityField93a != tmp.CommunityField93a) return false;
            if (this.CommunityField94 != tmp.CommunityField94) return false;
            if (this.CommunityField94a != tmp.CommunityField94a) return false;
            if (this.CommunityField95 != tmp.CommunityField95) return false;
            if (this.CommunityField96 != tmp.CommunityField96) return false;
            if (this.CommunityField97 != tmp.CommunityField97) return false;
            if (this.CommunityField98 != tmp.CommunityField98) return false;
            if (this.CommunityField99 != tmp.CommunityField99) return false;
            if (this.CommunityOffPeakPrice != tmp.CommunityOffPeakPrice) return false;
            if (this.CommunityOnPeakPrice != tmp.CommunityOnPeakPrice) return false;
            if (this.CommunityPumpFanPrice != tmp.CommunityPumpFanPrice) return false;
            if (this.ConventionalField100 != tmp.ConventionalField100) return false;
            if (this.ConventionalField100adjusted != tmp.ConventionalField100adjusted) return false;
            if (this.ConventionalField82 != tmp.ConventionalField82) return false;
            if (this.ConventionalField83 != tmp.ConventionalField83) return false;
            if (this.ConventionalField84 != tmp.ConventionalField84) return false;
            if (this.ConventionalField85 != tmp.ConventionalField85) return false;
            if (this.ConventionalField86 != tmp.ConventionalField86) return false;
            if (this.ConventionalField87 != tmp.ConventionalField87) return false;
            if (this.ConventionalField87a != tmp.ConventionalField87a) return false;
            if (this.ConventionalField87b != tmp.ConventionalField87b) return false;
            if (this.ConventionalField87c != tmp.ConventionalField87c) return false;
            if (this.ConventionalField87d != tmp.ConventionalField87d) return false;
            if (this.ConventionalField87e != tmp.ConventionalField87e) return false;
            if (this.ConventionalField88 != tmp.ConventionalField88) return false;
            if (this.ConventionalField89 != tmp.ConventionalField89) return false;
            if (this.ConventionalField90 != tmp.ConventionalField90) return false;
            if (this.ConventionalField91 != tmp.ConventionalField91) return false;
            if (this.ConventionalField92 != tmp.ConventionalField92) return false;
            if (this.ConventionalField93 != tmp.ConventionalField93) return false;
            if (this.ConventionalField94 != tmp.ConventionalField94) return false;
            if (this.ConventionalField95 != tmp.ConventionalField95) return false;
            if (this.ConventionalField96 != tmp.ConventionalField96) return false;
            if (this.ConventionalField97 != tmp.ConventionalField97) return false;
            if (this.ConventionalField98 != tmp.ConventionalField98) return false;
            if (this.ConventionalField99 != tmp.ConventionalField99) return false;
            if (this.ConventionalFuelPrice != tmp.ConventionalFuelPrice) return false;
            if (this.ConventionalOffPeakPrice != tmp.ConventionalOffPeakPrice) return false;
            if (this.ConventionalOnPeakPrice != tmp.ConventionalOnPeakPrice) return false;
            if (this.ConventionalPumpFanPrice != tmp.ConventionalPumpFanPrice) return false;
            if (this.ConventionalSecondaryPrice != tmp.ConventionalSecondaryPrice) return false;
            if (this.ConventionalWaterPrice != tmp.ConventionalWaterPrice) return false;
            if (this.DoorsAverageUValue != tmp.DoorsAverageUValue) return false;
            // A plain bool comparison; an object left at its default false matches any object
            // where false was set explicitly.
            if (this.ElementalCompliance != tmp.ElementalCompliance) return false;
            if (this.EnergyCode != tmp.EnergyCode) return false;
            // Exact comparison means values that differ only by rounding count as different. For
            // example, 0.1 + 0.2 stored here does not equal 0.3 stored on the other side, because
            // the sum is 0.30000000000000004.
            if (this.EnergyCost != tmp.EnergyCost) return false;
            if (this.Field10 != tmp.Field10) return false;
            if (this.Field101 != tmp.Field101) return false;
            if (this.Field101CHP != tmp.Field101CHP) return false;
            if (this.Field101Energy != tmp.Field101Energy) return false;
            // Field101Factor is short, so this comparison is exact on whole numbers. The same
            // holds for the other short Factor fields checked below.
            if (this.Field101Factor != tmp.Field101Factor) return false;
            if (this.Field102 != tmp.Field102) return false;
            if (this.Field102CHP != tmp.Field102CHP) return false;
            if (this.Field102Energy != tmp.Field102Energy) return false;
            if (this.Field102Factor != tmp.Field102Factor) return false;
            if (this.Field103 != tmp.Field103) return false;
            if (this.Field103CHP != tmp.Field103CHP) return false;
            if (this.Field103Energy != tmp.Field103Energy) return false;
            if (this.Field103Factor != tmp.Field103Factor) return false;
            if (this.Field104 != tmp.Field104) return false;
            if (this.Field104CHP != tmp.Field104CHP) return false;
            if (this.Field104Energy != tmp.Field104Energy) return false;
            if (this.Field104Factor != tmp.Field104Factor) return false;
            if (this.Field105 != tmp.Field105) return false;
            if (this.Field105CHP != tmp.Field105CHP) return false;
            if (this.Field106 != tmp.Field106) return false;
            if (this.Field106CHP != tmp.Field106CHP) return false;
            if (this.Field107 != tmp.Field107) return false;
            if (this.Field107Adjusted != tmp.Field107Adjusted) return false;
            if (this.Field107CHP != tmp.Field107CHP) return false;
            if (this.Field108 != tmp.Field108) return false;
            if (this.Field108Energy != tmp.Field108Energy) return false;
            // Field108Factor is a double, unlike the short Factor fields around it, so this check
            // is subject to floating-point exactness.
            if (this.Field108Factor != tmp.Field108Factor) return false;
            if (this.Field109 != tmp.Field109) return false;
            if (this.Field109Energy != tmp.Field109Energy) return false;
            if (this.Field109Factor != tmp.Field109Factor) return false;
            if (this.Field10a != tmp.Field10a) return false;
            if (this.Field11 != tmp.Field11) return false;
            if (this.Field110 != tmp.Field110) return false;
            if (this.Field110Energy != tmp.Field110Energy) return false;
            if (this.Field110Factor != tmp.Field110Factor) return false;
            if (this.Field111 != tmp.Field111) return false;
            if (this.Field111Energy != tmp.Field111Energy) return false;
            if (this.Field111Factor != tmp.Field111Factor) return false;
            if (this.Field112 != tmp.Field112) return false;
            if (this.Field112Energy != tmp.Field112Energy) return false;
            if (this.Field112Factor != tmp.Field112Factor) return false;
            if (this.Field113 != tmp.Field113) return false;
            if (this.Field113Energy != tmp.Field113Energy) return false;
            if (this.Field113Factor != tmp.Field113Factor) return false;
            if (this.Field114 != tmp.Field114) return false;
            if (this.Field115 != tmp.Field115) return false;
            if (this.Field116 != tmp.Field116) return false;
            if (this.Field116Adjusted != tmp.Field116Adjusted) return false;
            if (this.Field12 != tmp.Field12) return false;
            if (this.Field13 != tmp.Field13) return false;
            if (this.Field14 != tmp.Field14) return false;
            if (this.Field15 != tmp.Field15) return false;
            if (this.Field16 != tmp.Field16) return false;
            if (this.Field17 != tmp.Field17) return false;
            if (this.Field18 != tmp.Field18) return false;
            if (this.Field19 != tmp.Field19) return false;
            if (this.Field1a != tmp.Field1a) return false;
            if (this.Field1b != tmp.Field1b) return false;
            if (this.Field20 != tmp.Field20) return false;
            if (this.Field21 != tmp.Field21) return false;
            if (this.Field22 != tmp.Field22) return false;
            if (this.Field23 != tmp.Field23) return false;
            if (this.Field24 != tmp.Field24) return false;
            if (this.Field25 != tmp.Field25) return false;
            if (this.Field26 != tmp.Field26) return false;
            if (this.Field27 != tmp.Field27) return false;
            if (this.Field28 != tmp.Field28) return false;
            if (this.Field29 != tmp.Field29) return false;
            if (this.Field2a != tmp.Field2a) return false;
            if (this.Field2b != tmp.Field2b) return false;
            if (this.Field30 != tmp.Field30) return false;
            if (this.Field31 != tmp.Field31) return false;
            if (this.Field32 != tmp.Field32) return false;
            if (this.Field33 != tmp.Field33) return false;
            if (this.Field34 != tmp.Field34) return false;
            if (this.Field35 != tmp.Field35) return false;
            if (this.Field36 != tmp.Field36) return false;
            if (this.Field37 != tmp.Field37) return false;
            if (this.Field38 != tmp.Field38) return false;
            if (this.Field39 != tmp.Field39) return false;
            if (this.Field3a != tmp.Field3a) return false;
            if (this.Field3b != tmp.Field3b) return false;
            if (this.Field40 != tmp.Field40) return false;
            if (this.Field41 != tmp.Field41) return false;
            if (this.Field41a != tmp.Field41a) return false;
            if (this.Field42 != tmp.Field42) return false;
            if (this.Field43 != tmp.Field43) return false;
            if (this.Field44 != tmp.Field44) return false;
            if (this.Field45 != tmp.Field45) return false;
            if (this.Field46 != tmp.Field46) return false;
            if (this.Field47 != tmp.Field47) return false;
            if (this.Field48 != tmp.Field48) return false;
            if (this.Field49 != tmp.Field49) return false;
            if (this.Field4a != tmp.Field4a) return false;
            if (this.Field4b != tmp.Field4b) return false;
            if (this.Field5 != tmp.Field5) return false;
            if (this.Field50 != tmp.Field50) return false;
            if (this.Field51 != tmp.Field51) return false;
            if (this.Field52 != tmp.Field52) return false;
            if (this.Field53 != tmp.Field53) return false;
            if (this.Field53a != tmp.Field53a) return false;
            if (this.Field54 != tmp.Field54) return false;
            if (this.Field55 != tmp.Field55) return false;
            if (this.Field56 != tmp.Field56) return false;
            if (this.Field56Area != tmp.Field56Area) return false;
            if (this.Field56Factor != tmp.Field56Factor) return false;
            if (this.Field56Flux != tmp.Field56Flux) return false;
            if (this.Field57 != tmp.Field57) return false;
            if (this.Field57Area != tmp.Field57Area) return false;
            if (this.Field57Factor != tmp.Field57Factor) return false;
            if (this.Field57Flux != tmp.Field57Flux) return false;
            if (this.Field58 != tmp.Field58) return false;
            if (this.Field58Area != tmp.Field58Area) return false;
            if (this.Field58Factor != tmp.Field58Factor) return false;
            if (this.Field58Flux != tmp.Field58Flux) return false;
            if (this.Field59 != tmp.Field59) return false;
            if (this.Field59Area != tmp.Field59Area) return false;
            if (this.Field59Factor != tmp.Field59Factor) return false;
            if (this.Field59Flux != tmp.Field59Flux) return false;
            if (this.Field6 != tmp.Field6) return false;
            if (this.Field60 != tmp.Field60) return false;
            if (this.Field60Area != tmp.Field60Area) return false;
            if (this.Field60Factor != tmp.Field60Factor) return false;
            if (this.Field60Flux != tmp.Field60Flux) return false;
            if (this.Field61 != tmp.Field61) return false;
            if (this.Field61Area != tmp.Field61Area) return false;
            if (this.Field61Factor != tmp.Field61Factor) return false;
            if (this.Field61Flux != tmp.Field61Flux) return false;
            if (this.Field62 != tmp.Field62) return false;
            if (this.Field62Area != tmp.Field62Area) return false;
            if (this.Field62Factor != tmp.Field62Factor) return false;
            if (this.Field62Flux != tmp.Field62Flux) return false;
            if (this.Field63 != tmp.Field63) return false;
            if (this.Field63Area != tmp.Field63Area) return false;
            if (this.Field63Factor != tmp.Field63Factor) return false;
            if (this.Field63Flux != tmp.Field63Flux) return false;
            if (this.Field64 != tmp.Field64) return false;
            if (this.Field64a != tmp.Field64a) return false;
            if (this.Field64Area != tmp.Field64Area) return false;
            if (this.Field64Factor != tmp.Field64Factor) return false;
            if (this.Field64Flux != tmp.Field64Flux) return false;
            if (this.Field65 != tmp.Field65) return false;
            if (this.Field66 != tmp.Field66) return false;
            if (this.Field67 != tmp.Field67) return false;
            if (this.Field68 != tmp.Field68) return false;
            if (this.Field69 != tmp.Field69) return false;
            if (this.Field7 != tmp.Field7) return false;
            if (this.Field70 != tmp.Field70) return false;
            if (this.Field71 != tmp.Field71) return false;
            if (this.Field71a != tmp.Field71a) return false;
            if (this.Field72 != tmp.Field72) return false;
            if (this.Field73 != tmp.Field73) return false;
            if (this.Field74 != tmp.Field74) return false;
            if (this.Field75 != tmp.Field75) return false;
            if (this.Field76 != tmp.Field76) return false;
            if (this.Field77 != tmp.Field77) return false;
            if (this.Field78 != tmp.Field78) return false;
            if (this.Field79 != tmp.Field79) return false;
            if (this.Field8 != tmp.Field8) return false;
            if (this.Field80 != tmp.Field80) return false;
            if (this.Field81 != tmp.Field81) return false;
            if (this.Field9 != tmp.Field9) return false;
            if (this.Field9a != tmp.Field9a) return false;
            // PropertyCode and EnergyCode are checked here like any other field. Because Equals
            // requires both to match, equal objects always agree on the only inputs GetHashCode
            // reads, and so they hash alike.
            if (this.PropertyCode != tmp.PropertyCode) return false;
            if (this.RoofsAverageUValue != tmp.RoofsAverageUValue) return false;
            if (this.SAPrating != tmp.SAPrating) return false;
            if (this.SAPvalue != tmp.SAPvalue) return false;
            if (this.WallsAverageUValue != tmp.WallsAverageUValue) return false;
            if (this.WindowsAverageUValue != tmp.WindowsAverageUValue) return false;

            // Reaching this line means no compared field differed, so the two objects hold the
            // same value in each field this class declares.
            return true;
        }

        /// <summary>
        /// Uses only PropertyCode and EnergyCode. Objects that differ in other fields but share
        /// both codes get the same hash and are then told apart by Equals. That costs extra Equals
        /// calls in hash-based collections but never breaks lookups.
        /// </summary>
        public override int GetHashCode()
        {
            // Multiplying by 397 before the XOR makes the hash depend on which code is which. 5 ^
            // 3 and 3 ^ 5 are both 6, but (5 * 397) ^ 3 is 1985 ^ 3 = 1986, while (3 * 397) ^ 5 is
            // 1191 ^ 5 = 1186. unchecked makes a large product wrap even under checked
            // compilation: PropertyCode 10,000,000 gives 3,970,000,000, which wraps to
            // -324,967,296 before the XOR.
            return unchecked((PropertyCode * 397) ^ EnergyCode);
        }
        #endregion

    }
}
