/*
 * Holds one assessment record as a flat set of typed values: identifiers, calculated values with
 * their ratings and bands, dwelling descriptors, and wall data for the main part, an alternative
 * wall and up to four extensions, each extension with its own alternative wall. It also holds
 * glazing data and numbered window slots. Each property is a plain get/set pair over its own
 * backing field, so the class computes nothing. No value is derived from another, checked against
 * a range, or cleared when a related flag changes. Callers may set properties in any order and
 * read back exactly what they last stored. Keeping related values consistent (a flag and its
 * value, a count and a percentage, a total and a per-area figure) is left to the code that fills
 * the record.
 */
namespace Lifespan.RdSAP2009_991WS
{
    public partial class RdSAP2009Data
    {
        /// <summary>
        /// Any 64-bit value is accepted and returned unchanged, including 0 and negative numbers.
        /// Nothing here records whether the code was ever assigned, so a caller that needs to tell
        /// "absent" apart from 0 must track that separately.
        /// </summary>
        public long PropertyCode
        {
            get
            {
                // The getter only returns the field. It does no lazy work, so repeated reads are
                // cheap and always give the value from the last set.
                return this.propertyCodeField;
            }
            // The setter stores the value and raises no change event. A view or cache built from
            // this object will not see later assignments unless it reads the property again.
            set
            {
                this.propertyCodeField = value;
            }
        }
        
        /// <summary>
        /// This is independent of PropertyCode. Assigning one never changes the other, and no
        /// pairing between the two codes is enforced here.
        /// </summary>
        public long EnergyCode
        {
            get
            {
                return this.energyCodeField;
            }
            set
            {
                this.energyCodeField = value;
            }
        }
        
        /// <summary>
        /// The value and the rating below are both double, while EIRating and SAPrating are int. A
        /// figure of 72.6 keeps its fraction here. Moving it into an int rating needs an explicit
        /// cast: (int)72.6 truncates to 72, while Math.Round(72.6) gives 73.
        /// </summary>
        public double TERValue
        {
            get
            {
                return this.tERValueField;
            }
            set
            {
                this.tERValueField = value;
            }
        }
        
        /// <summary>
        /// This is not computed from TERValue. Changing the value leaves the rating as it was until
        /// the caller sets it too.
        /// </summary>
        public double TERRating
        {
            get
            {
                return this.tERRatingField;
            }
            set
            {
                this.tERRatingField = value;
            }
        }
        
        /// <summary>
        /// This is stored with the same shape as the TER pair. No comparison between the DER and
        /// TER figures is made in this class, so any pass/fail test between them happens outside.
        /// </summary>
        public double DERValue
        {
            get
            {
                return this.dERValueField;
            }
            set
            {
                this.dERValueField = value;
            }
        }
        
        /// <summary>
        /// The name uses a lower-case "rating", unlike TERRating. Member names are case-sensitive
        /// in C#, so code that looks the property up by name must use DERrating exactly.
        /// </summary>
        public double DERrating
        {
            get
            {
                return this.dERratingField;
            }
            set
            {
                this.dERratingField = value;
            }
        }
        
        /// <summary>
        /// The raw double has no link to EIRating or EIBand. All three must be assigned separately
        /// to agree.
        /// </summary>
        public double EIValue
        {
            get
            {
                return this.eIValueField;
            }
            set
            {
                this.eIValueField = value;
            }
        }
        
        /// <summary>
        /// This is an int, so assigning a computed double needs a cast, and a cast truncates toward
        /// zero. For example, 68.9 becomes 68, and -0.5 becomes 0.
        /// </summary>
        public int EIRating
        {
            get
            {
                return this.eIRatingField;
            }
            set
            {
                this.eIRatingField = value;
            }
        }
        
        /// <summary>
        /// The band is free text and is not derived from EIRating. A band that disagrees with the
        /// rating is stored without complaint, and both null and "" are accepted.
        /// </summary>
        public string EIBand
        {
            get
            {
                return this.eIBandField;
            }
            set
            {
                this.eIBandField = value;
            }
        }
        
        /// <summary>
        /// This is a double with no rounding. The getter returns exactly the double that was
        /// stored, so equality tests against recomputed figures can fail on the last binary digit.
        /// </summary>
        public double SAPValue
        {
            get
            {
                return this.sAPValueField;
            }
            set
            {
                this.sAPValueField = value;
            }
        }
        
        /// <summary>
        /// The lower-case "rating" matches DERrating, not TERRating. Name lookups must use this
        /// exact casing. As an int, it holds whole numbers only.
        /// </summary>
        public int SAPrating
        {
            get
            {
                return this.sAPratingField;
            }
            set
            {
                this.sAPratingField = value;
            }
        }
        
        /// <summary>
        /// The band is text and does not follow SAPrating. Setting the rating to 81 leaves whatever
        /// band was stored before.
        /// </summary>
        public string SAPBand
        {
            get
            {
                return this.sAPBandField;
            }
            set
            {
                this.sAPBandField = value;
            }
        }
        
        /// <summary>
        /// The space and water heating figures are separate doubles, and no total is kept. A caller
        /// wanting the sum adds them itself; for example, 8000 + 2500 gives 10500.
        /// </summary>
        public double RHISpaceHeating
        {
            get
            {
                return this.rHISpaceHeatingField;
            }
            set
            {
                this.rHISpaceHeatingField = value;
            }
        }
        
        /// <summary>
        /// This is independent of RHISpaceHeating. Either may be 0, negative, NaN or infinity,
        /// because double accepts all of these and the setter does not check.
        /// </summary>
        public double RHIWaterHeating
        {
            get
            {
                return this.rHIWaterHeatingField;
            }
            set
            {
                this.rHIWaterHeatingField = value;
            }
        }
        
        /// <summary>
        /// The three CO2 figures are separate fields. The per-area one is not produced by dividing
        /// anything here, so updating this total leaves CO2EmissionsM2 holding its old value.
        /// </summary>
        public double CO2Emissions
        {
            get
            {
                return this.cO2EmissionsField;
            }
            set
            {
                this.cO2EmissionsField = value;
            }
        }
        
        /// <summary>
        /// If a caller derives this as a total divided by floor area, for example 3.2 / 160 = 0.02,
        /// it must assign the result itself. Division by a floor area of 0.0 in double gives
        /// infinity or NaN, not an exception, and that result would be stored as is.
        /// </summary>
        public double CO2EmissionsM2
        {
            get
            {
                return this.cO2EmissionsM2Field;
            }
            set
            {
                this.cO2EmissionsM2Field = value;
            }
        }
        
        /// <summary>
        /// No conversion factor between CO2Emissions and this figure is applied in either
        /// direction. Both return only what was last assigned to each.
        /// </summary>
        public double CO2EmissionsKG
        {
            get
            {
                return this.cO2EmissionsKGField;
            }
            set
            {
                this.cO2EmissionsKGField = value;
            }
        }
        
        /// <summary>
        /// The total and the per-area primary energy figures are unrelated fields, so the same
        /// staleness rule as the CO2 pair applies.
        /// </summary>
        public double PrimaryEnergy
        {
            get
            {
                return this.primaryEnergyField;
            }
            set
            {
                this.primaryEnergyField = value;
            }
        }
        
        /// <summary>
        /// This is stored exactly as given. A per-area figure set before the total was corrected
        /// will not follow that correction.
        /// </summary>
        public double PrimaryEnergyM2
        {
            get
            {
                return this.primaryEnergyM2Field;
            }
            set
            {
                this.primaryEnergyM2Field = value;
            }
        }
        
        /// <summary>
        /// The cost total and the cost per area are kept apart. Neither is recalculated when the
        /// other changes.
        /// </summary>
        public double EnergyCost
        {
            get
            {
                return this.energyCostField;
            }
            set
            {
                this.energyCostField = value;
            }
        }
        
        /// <summary>
        /// This accepts any double, including negative values. No currency or rounding is applied,
        /// so 12.345 stays 12.345.
        /// </summary>
        public double EnergyCostM2
        {
            get
            {
                return this.energyCostM2Field;
            }
            set
            {
                this.energyCostM2Field = value;
            }
        }
        
        /// <summary>
        /// The version is kept as text, so comparisons are string comparisons. "1.0" and "1.00"
        /// count as different, and "10" sorts before "9" under ordinal ordering.
        /// </summary>
        public string SAPversion
        {
            get
            {
                return this.sAPversionField;
            }
            set
            {
                this.sAPversionField = value;
            }
        }
        
        /// <summary>
        /// This is free text that is not validated against SAPversion. Any string, null or empty
        /// value is accepted.
        /// </summary>
        public string SAPSystem
        {
            get
            {
                return this.sAPSystemField;
            }
            set
            {
                this.sAPSystemField = value;
            }
        }
        
        /// <summary>
        /// This is typed as object, so a DateTime, a string or null all compile. A DateTime is
        /// copied when boxed, so later changes to the caller's variable do not reach the stored
        /// value. Reading it back needs a type test: a direct (DateTime) cast throws
        /// InvalidCastException if a string was stored, and NullReferenceException if null was
        /// stored.
        /// </summary>
        public object SurveyDate
        {
            get
            {
                return this.surveyDateField;
            }
            set
            {
                this.surveyDateField = value;
            }
        }
        
        /// <summary>
        /// This is a plain string with no format check. Whitespace and case are kept exactly as
        /// assigned.
        /// </summary>
        public string Competency
        {
            get
            {
                return this.competencyField;
            }
            set
            {
                this.competencyField = value;
            }
        }
        
        /// <summary>
        /// This takes the full int range with no bounds check. Negative values are returned
        /// unchanged.
        /// </summary>
        public int RPD
        {
            get
            {
                return this.rPDField;
            }
            set
            {
                this.rPDField = value;
            }
        }
        
        /// <summary>
        /// There are ten numbered long slots rather than a collection. Code that walks them must
        /// name each property in turn, and a slot holding 0 looks the same as one never used.
        /// Adding an eleventh slot means adding a new property.
        /// </summary>
        public long Addenda1
        {
            get
            {
                return this.addenda1Field;
            }
            set
            {
                this.addenda1Field = value;
            }
        }
        
        /// <summary>
        /// This is independent of the other Addenda slots. Duplicate values across slots are
        /// allowed, and nothing orders or packs them.
        /// </summary>
        public long Addenda2
        {
            get
            {
                return this.addenda2Field;
            }
            set
            {
                this.addenda2Field = value;
            }
        }
        
        public long Addenda3
        {
            get
            {
                return this.addenda3Field;
            }
            set
            {
                this.addenda3Field = value;
            }
        }
        
        public long Addenda4
        {
            get
            {
                return this.addenda4Field;
            }
            set
            {
                this.addenda4Field = value;
            }
        }
        
        public long Addenda5
        {
            get
            {
                return this.addenda5Field;
            }
            set
            {
                this.addenda5Field = value;
            }
        }
        
        public long Addenda6
        {
            get
            {
                return this.addenda6Field;
            }
            set
            {
                this.addenda6Field = value;
            }
        }
        
        public long Addenda7
        {
            get
            {
                return this.addenda7Field;
            }
            set
            {
                this.addenda7Field = value;
            }
        }
        
        public long Addenda8
        {
            get
            {
                return this.addenda8Field;
            }
            set
            {
                this.addenda8Field = value;
            }
        }
        
        public long Addenda9
        {
            get
            {
                return this.addenda9Field;
            }
            set
            {
                this.addenda9Field = value;
            }
        }
        
        /// <summary>
        /// This is the last numbered slot. There is no overflow into further slots, so an eleventh
        /// value has nowhere to go in this class.
        /// </summary>
        public long Addenda10
        {
            get
            {
                return this.addenda10Field;
            }
            set
            {
                this.addenda10Field = value;
            }
        }
        
        /// <summary>
        /// Region and Region2 are separate strings. Nothing requires Region2 to differ from Region
        /// or to be empty when Region is empty.
        /// </summary>
        public string Region
        {
            get
            {
                return this.regionField;
            }
            set
            {
                this.regionField = value;
            }
        }
        
        public string Region2
        {
            get
            {
                return this.region2Field;
            }
            set
            {
                this.region2Field = value;
            }
        }
        
        /// <summary>
        /// This is free text, and any string or null is stored unchanged.
        /// </summary>
        public string TransactionType
        {
            get
            {
                return this.transactionTypeField;
            }
            set
            {
                this.transactionTypeField = value;
            }
        }
        
        /// <summary>
        /// The three dwelling-type strings are kept separately and are never joined or
        /// cross-checked. Setting DwellingType2 does not require DwellingType1 to be set.
        /// </summary>
        public string DwellingType1
        {
            get
            {
                return this.dwellingType1Field;
            }
            set
            {
                this.dwellingType1Field = value;
            }
        }
        
        public string DwellingType2
        {
            get
            {
                return this.dwellingType2Field;
            }
            set
            {
                this.dwellingType2Field = value;
            }
        }
        
        public string DwellingType3
        {
            get
            {
                return this.dwellingType3Field;
            }
            set
            {
                this.dwellingType3Field = value;
            }
        }
        
        /// <summary>
        /// The three flags are independent bools, so nothing stops all three being true at once.
        /// Because they are bool and not bool?, there is no "unknown" state, only true or false.
        /// </summary>
        public bool WelshEPC
        {
            get
            {
                return this.welshEPCField;
            }
            set
            {
                this.welshEPCField = value;
            }
        }
        
        /// <summary>
        /// This can be set regardless of WelshEPC. A caller that needs at most one of these flags
        /// to be true must check that itself.
        /// </summary>
        public bool ScotlandCR
        {
            get
            {
                return this.scotlandCRField;
            }
            set
            {
                this.scotlandCRField = value;
            }
        }
        
        /// <summary>
        /// This is independent of ScotlandCR. Setting one to true does not clear the other.
        /// </summary>
        public bool ScotlandER
        {
            get
            {
                return this.scotlandERField;
            }
            set
            {
                this.scotlandERField = value;
            }
        }
        
        /// <summary>
        /// Each building section has its own age-band string. None of them is checked against
        /// another, so an extension may carry an older band than the main part.
        /// </summary>
        public string AgeBandMain
        {
            get
            {
                return this.ageBandMainField;
            }
            set
            {
                this.ageBandMainField = value;
            }
        }
        
        /// <summary>
        /// Names with no digit line up with the first extension slot of the other groups, such as
        /// WallConstructionExtension and NoOfStoreysExtension. Names ending 2–4 line up with the
        /// later slots.
        /// </summary>
        public string AgeBandExtension
        {
            get
            {
                return this.ageBandExtensionField;
            }
            set
            {
                this.ageBandExtensionField = value;
            }
        }
        
        public string AgeBandExtension2
        {
            get
            {
                return this.ageBandExtension2Field;
            }
            set
            {
                this.ageBandExtension2Field = value;
            }
        }
        
        public string AgeBandExtension3
        {
            get
            {
                return this.ageBandExtension3Field;
            }
            set
            {
                this.ageBandExtension3Field = value;
            }
        }
        
        public string AgeBandExtension4
        {
            get
            {
                return this.ageBandExtension4Field;
            }
            set
            {
                this.ageBandExtension4Field = value;
            }
        }
        
        /// <summary>
        /// The roof age bands form a separate series from the wall age bands. Setting AgeBandMain
        /// does not fill in AgeBandRoof.
        /// </summary>
        public string AgeBandRoof
        {
            get
            {
                return this.ageBandRoofField;
            }
            set
            {
                this.ageBandRoofField = value;
            }
        }
        
        public string AgeBandRoofExtension
        {
            get
            {
                return this.ageBandRoofExtensionField;
            }
            set
            {
                this.ageBandRoofExtensionField = value;
            }
        }
        
        public string AgeBandRoofExtension2
        {
            get
            {
                return this.ageBandRoofExtension2Field;
            }
            set
            {
                this.ageBandRoofExtension2Field = value;
            }
        }
        
        public string AgeBandRoofExtension3
        {
            get
            {
                return this.ageBandRoofExtension3Field;
            }
            set
            {
                this.ageBandRoofExtension3Field = value;
            }
        }
        
        /// <summary>
        /// This is the last roof age-band slot. Like the other series here, it stops at the fourth
        /// extension.
        /// </summary>
        public string AgeBandRoofExtension4
        {
            get
            {
                return this.ageBandRoofExtension4Field;
            }
            set
            {
                this.ageBandRoofExtension4Field = value;
            }
        }
        
        /// <summary>
        /// This is an int with no lower bound, so -1 is stored as given. A reader that treats the
        /// value as a count should not assume it is non-negative.
        /// </summary>
        public int NoOfOpenChimneys
        {
            get
            {
                return this.noOfOpenChimneysField;
            }
            set
            {
                this.noOfOpenChimneysField = value;
            }
        }
        
        /// <summary>
        /// The room count and the heated-room count are independent. For example, 5 rooms with 7
        /// heated rooms is stored without any check that heated rooms do not exceed rooms.
        /// </summary>
        public int NoOfRooms
        {
            get
            {
                return this.noOfRoomsField;
            }
            set
            {
                this.noOfRoomsField = value;
            }
        }
        
        /// <summary>
        /// This is not capped by NoOfRooms. Lowering NoOfRooms later leaves this value unchanged.
        /// </summary>
        public int NoOfHeatedRooms
        {
            get
            {
                return this.noOfHeatedRoomsField;
            }
            set
            {
                this.noOfHeatedRoomsField = value;
            }
        }
        
        /// <summary>
        /// This is free text, and null and "" are both accepted and returned as given.
        /// </summary>
        public string ConservatoryType
        {
            get
            {
                return this.conservatoryTypeField;
            }
            set
            {
                this.conservatoryTypeField = value;
            }
        }
        
        /// <summary>
        /// This is a string, so any coded value is compared as text by readers. Case and padding
        /// differences make values unequal.
        /// </summary>
        public string VentilationType
        {
            get
            {
                return this.ventilationTypeField;
            }
            set
            {
                this.ventilationTypeField = value;
            }
        }
        
        /// <summary>
        /// This is free text with no validation against a list of allowed values.
        /// </summary>
        public string TerrainType
        {
            get
            {
                return this.terrainTypeField;
            }
            set
            {
                this.terrainTypeField = value;
            }
        }
        
        /// <summary>
        /// The storey counts for the main part and for each extension slot are separate ints. No
        /// total is kept, so the total is the caller's sum; for example, 2 + 1 + 0 + 0 + 0 = 3.
        /// </summary>
        public int NoOfStoreys
        {
            get
            {
                return this.noOfStoreysField;
            }
            set
            {
                this.noOfStoreysField = value;
            }
        }
        
        /// <summary>
        /// This has no link to whether the extension's wall properties are filled. A storey count
        /// of 0 does not clear any Extension wall data.
        /// </summary>
        public int NoOfStoreysExtension
        {
            get
            {
                return this.noOfStoreysExtensionField;
            }
            set
            {
                this.noOfStoreysExtensionField = value;
            }
        }
        
        public int NoOfStoreysExtension2
        {
            get
            {
                return this.noOfStoreysExtension2Field;
            }
            set
            {
                this.noOfStoreysExtension2Field = value;
            }
        }
        
        public int NoOfStoreysExtension3
        {
            get
            {
                return this.noOfStoreysExtension3Field;
            }
            set
            {
                this.noOfStoreysExtension3Field = value;
            }
        }
        
        /// <summary>
        /// This is the last extension storey count, and it is independent of the other four counts.
        /// </summary>
        public int NoOfStoreysExtension4
        {
            get
            {
                return this.noOfStoreysExtension4Field;
            }
            set
            {
                this.noOfStoreysExtension4Field = value;
            }
        }
        
        /// <summary>
        /// The light count, the LEL count and LELPercentage are kept separately, and the percentage
        /// is not worked out from the counts. Changing either count leaves the percentage stale.
        /// </summary>
        public int NoOfLights
        {
            get
            {
                return this.noOfLightsField;
            }
            set
            {
                this.noOfLightsField = value;
            }
        }
        
        /// <summary>
        /// No check keeps this at or below NoOfLights. For example, 9 LEL with 8 lights is stored
        /// as given.
        /// </summary>
        public int NoOfLEL
        {
            get
            {
                return this.noOfLELField;
            }
            set
            {
                this.noOfLELField = value;
            }
        }
        
        /// <summary>
        /// A caller deriving this from the counts should multiply first: 6 * 100 / 8 = 75 in int
        /// arithmetic, while 6 / 8 * 100 = 0 because 6 / 8 truncates to 0. With NoOfLights at 0,
        /// int division throws DivideByZeroException.
        /// </summary>
        public int LELPercentage
        {
            get
            {
                return this.lELPercentageField;
            }
            set
            {
                this.lELPercentageField = value;
            }
        }
        
        /// <summary>
        /// This is a plain bool with no "unknown" state. It defaults to whatever the backing field
        /// holds until it is assigned.
        /// </summary>
        public bool FixedAirConditioningPresent
        {
            get
            {
                return this.fixedAirConditioningPresentField;
            }
            set
            {
                this.fixedAirConditioningPresentField = value;
            }
        }
        
        /// <summary>
        /// Each wall group has the same members: construction, insulation, a U-value known flag
        /// with its value and evidence, insulation thickness as text, insulation evidence, a
        /// thickness known flag with its value, and a dry-lining flag. Only the Alt groups add an
        /// area, and only the first Alt group has a sheltered flag.
        /// </summary>
        public string WallConstructionMain
        {
            get
            {
                return this.wallConstructionMainField;
            }
            set
            {
                this.wallConstructionMainField = value;
            }
        }
        
        public string WallInsulationMain
        {
            get
            {
                return this.wallInsulationMainField;
            }
            set
            {
                this.wallInsulationMainField = value;
            }
        }
        
        /// <summary>
        /// The known flag and the U-value below are independent. Setting the flag to false does not
        /// zero WallUValueMain, so readers should test the flag before trusting the number.
        /// </summary>
        public bool WallUValueKnownMain
        {
            get
            {
                return this.wallUValueKnownMainField;
            }
            set
            {
                this.wallUValueKnownMainField = value;
            }
        }
        
        /// <summary>
        /// Any double is accepted, including 0, negative values and NaN. Nothing ties it to
        /// WallUValueKnownMain.
        /// </summary>
        public double WallUValueMain
        {
            get
            {
                return this.wallUValueMainField;
            }
            set
            {
                this.wallUValueMainField = value;
            }
        }
        
        /// <summary>
        /// This is free text and stays stored even when the known flag is false.
        /// </summary>
        public string WallUValueEvidenceMain
        {
            get
            {
                return this.wallUValueEvidenceMainField;
            }
            set
            {
                this.wallUValueEvidenceMainField = value;
            }
        }
        
        /// <summary>
        /// Insulation thickness is text, while wall thickness is a double. "100" and "100mm" are
        /// different values here. Numeric use needs parsing: double.Parse("100") gives 100, but
        /// "100mm" throws FormatException.
        /// </summary>
        public string WallInsulationThicknessMain
        {
            get
            {
                return this.wallInsulationThicknessMainField;
            }
            set
            {
                this.wallInsulationThicknessMainField = value;
            }
        }
        
        public string WallInsulationEvidenceMain
        {
            get
            {
                return this.wallInsulationEvidenceMainField;
            }
            set
            {
                this.wallInsulationEvidenceMainField = value;
            }
        }
        
        /// <summary>
        /// This follows the same flag-and-value rule as the U-value pair. Clearing it leaves
        /// WallThicknessMain untouched.
        /// </summary>
        public bool WallThicknessKnownMain
        {
            get
            {
                return this.wallThicknessKnownMainField;
            }
            set
            {
                this.wallThicknessKnownMainField = value;
            }
        }
        
        /// <summary>
        /// This is stored as a double with no unit conversion or rounding. A reader decides what
        /// the number means only after checking WallThicknessKnownMain.
        /// </summary>
        public double WallThicknessMain
        {
            get
            {
                return this.wallThicknessMainField;
            }
            set
            {
                this.wallThicknessMainField = value;
            }
        }
        
        /// <summary>
        /// This is a bool, so an unrecorded state cannot be told apart from false.
        /// </summary>
        public bool WallDryLiningPresentMain
        {
            get
            {
                return this.wallDryLiningPresentMainField;
            }
            set
            {
                this.wallDryLiningPresentMainField = value;
            }
        }
        
        /// <summary>
        /// The first alternative-wall group has the same members as the main group, plus
        /// WallAreaAlt and WallShelteredAlt. Filling it has no effect on the main-wall properties.
        /// </summary>
        public string WallConstructionAlt
        {
            get
            {
                return this.wallConstructionAltField;
            }
            set
            {
                this.wallConstructionAltField = value;
            }
        }
        
        public string WallInsulationAlt
        {
            get
            {
                return this.wallInsulationAltField;
            }
            set
            {
                this.wallInsulationAltField = value;
            }
        }
        
        /// <summary>
        /// This is independent of WallUValueKnownMain. Each group carries its own flag, and the
        /// flag does not clear its paired value.
        /// </summary>
        public bool WallUValueKnownAlt
        {
            get
            {
                return this.wallUValueKnownAltField;
            }
            set
            {
                this.wallUValueKnownAltField = value;
            }
        }
        
        public double WallUValueAlt
        {
            get
            {
                return this.wallUValueAltField;
            }
            set
            {
                this.wallUValueAltField = value;
            }
        }
        
        public string WallUValueEvidenceAlt
        {
            get
            {
                return this.wallUValueEvidenceAltField;
            }
            set
            {
                this.wallUValueEvidenceAltField = value;
            }
        }
        
        /// <summary>
        /// This is text, like the main group's insulation thickness, so the same parsing rule
        /// applies before any arithmetic.
        /// </summary>
        public string WallInsulationThicknessAlt
        {
            get
            {
                return this.wallInsulationThicknessAltField;
            }
            set
            {
                this.wallInsulationThicknessAltField = value;
            }
        }
        
        public string WallInsulationEvidenceAlt
        {
            get
            {
                return this.wallInsulationEvidenceAltField;
            }
            set
            {
                this.wallInsulationEvidenceAltField = value;
            }
        }
        
        public bool WallThicknessKnownAlt
        {
            get
            {
                return this.wallThicknessKnownAltField;
            }
            set
            {
                this.wallThicknessKnownAltField = value;
            }
        }
        
        public double WallThicknessAlt
        {
            get
            {
                return this.wallThicknessAltField;
            }
            set
            {
                this.wallThicknessAltField = value;
            }
        }
        
        /// <summary>
        /// This is an area for the alternative wall only. It accepts 0 and negative values, and no
        /// main-wall area exists in this class to subtract it from.
        /// </summary>
        public double WallAreaAlt
        {
            get
            {
                return this.wallAreaAltField;
            }
            set
            {
                this.wallAreaAltField = value;
            }
        }
        
        public bool WallDryLiningPresentAlt
        {
            get
            {
                return this.wallDryLiningPresentAltField;
            }
            set
            {
                this.wallDryLiningPresentAltField = value;
            }
        }
        
        /// <summary>
        /// This flag exists only on this first Alt group. The extension Alt groups have no
        /// sheltered property, so code copying groups field by field must skip it.
        /// </summary>
        public bool WallShelteredAlt
        {
            get
            {
                return this.wallShelteredAltField;
            }
            set
            {
                this.wallShelteredAltField = value;
            }
        }
        
        /// <summary>
        /// The first extension group has no area property, unlike its Alt partner. Its members do
        /// not depend on whether AgeBandExtension or NoOfStoreysExtension are set.
        /// </summary>
        public string WallConstructionExtension
        {
            get
            {
                return this.wallConstructionExtensionField;
            }
            set
            {
                this.wallConstructionExtensionField = value;
            }
        }
        
        public string WallInsulationExtension
        {
            get
            {
                return this.wallInsulationExtensionField;
            }
            set
            {
                this.wallInsulationExtensionField = value;
            }
        }
        
        /// <summary>
        /// This has the same flag-without-reset behaviour as the other groups. A false value leaves
        /// WallUValueExtension as it was.
        /// </summary>
        public bool WallUValueKnownExtension
        {
            get
            {
                return this.wallUValueKnownExtensionField;
            }
            set
            {
                this.wallUValueKnownExtensionField = value;
            }
        }
        
        public double WallUValueExtension
        {
            get
            {
                return this.wallUValueExtensionField;
            }
            set
            {
                this.wallUValueExtensionField = value;
            }
        }
        
        public string WallUValueEvidenceExtension
        {
            get
            {
                return this.wallUValueEvidenceExtensionField;
            }
            set
            {
                this.wallUValueEvidenceExtensionField = value;
            }
        }
        
        /// <summary>
        /// This is text, so readers must parse it before comparing it with WallThicknessExtension,
        /// which is a double.
        /// </summary>
        public string WallInsulationThicknessExtension
        {
            get
            {
                return this.wallInsulationThicknessExtensionField;
            }
            set
            {
                this.wallInsulationThicknessExtensionField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension
        {
            get
            {
                return this.wallInsulationEvidenceExtensionField;
            }
            set
            {
                this.wallInsulationEvidenceExtensionField = value;
            }
        }
        
        public bool WallThicknessKnownExtension
        {
            get
            {
                return this.wallThicknessKnownExtensionField;
            }
            set
            {
                this.wallThicknessKnownExtensionField = value;
            }
        }
        
        public double WallThicknessExtension
        {
            get
            {
                return this.wallThicknessExtensionField;
            }
            set
            {
                this.wallThicknessExtensionField = value;
            }
        }
        
        public bool WallDryLiningPresentExtension
        {
            get
            {
                return this.wallDryLiningPresentExtensionField;
            }
            set
            {
                this.wallDryLiningPresentExtensionField = value;
            }
        }
        
        /// <summary>
        /// The Alt partner of the first extension has the extension group's members plus
        /// WallAreaExtensionAlt, and it places the area after the dry-lining flag.
        /// </summary>
        public string WallConstructionExtensionAlt
        {
            get
            {
                return this.wallConstructionExtensionAltField;
            }
            set
            {
                this.wallConstructionExtensionAltField = value;
            }
        }
        
        public string WallInsulationExtensionAlt
        {
            get
            {
                return this.wallInsulationExtensionAltField;
            }
            set
            {
                this.wallInsulationExtensionAltField = value;
            }
        }
        
        /// <summary>
        /// This is independent of WallUValueKnownExtension. Setting one does not copy or clear the
        /// other.
        /// </summary>
        public bool WallUValueKnownExtensionAlt
        {
            get
            {
                return this.wallUValueKnownExtensionAltField;
            }
            set
            {
                this.wallUValueKnownExtensionAltField = value;
            }
        }
        
        public double WallUValueExtensionAlt
        {
            get
            {
                return this.wallUValueExtensionAltField;
            }
            set
            {
                this.wallUValueExtensionAltField = value;
            }
        }
        
        public string WallUValueEvidenceExtensionAlt
        {
            get
            {
                return this.wallUValueEvidenceExtensionAltField;
            }
            set
            {
                this.wallUValueEvidenceExtensionAltField = value;
            }
        }
        
        public string WallInsulationThicknessExtensionAlt
        {
            get
            {
                return this.wallInsulationThicknessExtensionAltField;
            }
            set
            {
                this.wallInsulationThicknessExtensionAltField = value;
            }
        }
        
        public string WallInsulationEvidenceExtensionAlt
        {
            get
            {
                return this.wallInsulationEvidenceExtensionAltField;
            }
            set
            {
                this.wallInsulationEvidenceExtensionAltField = value;
            }
        }
        
        public bool WallThicknessKnownExtensionAlt
        {
            get
            {
                return this.wallThicknessKnownExtensionAltField;
            }
            set
            {
                this.wallThicknessKnownExtensionAltField = value;
            }
        }
        
        public double WallThicknessExtensionAlt
        {
            get
            {
                return this.wallThicknessExtensionAltField;
            }
            set
            {
                this.wallThicknessExtensionAltField = value;
            }
        }
        
        public bool WallDryLiningPresentExtensionAlt
        {
            get
            {
                return this.wallDryLiningPresentExtensionAltField;
            }
            set
            {
                this.wallDryLiningPresentExtensionAltField = value;
            }
        }
        
        /// <summary>
        /// The area for this Alt wall is a double that takes any value, 0 included. It is not
        /// limited to any extension total.
        /// </summary>
        public double WallAreaExtensionAlt
        {
            get
            {
                return this.wallAreaExtensionAltField;
            }
            set
            {
                this.wallAreaExtensionAltField = value;
            }
        }
        
        /// <summary>
        /// The second extension group repeats the first group's member list with a 2 suffix. Each
        /// member is separate from its counterpart in the other extensions.
        /// </summary>
        public string WallConstructionExtension2
        {
            get
            {
                return this.wallConstructionExtension2Field;
            }
            set
            {
                this.wallConstructionExtension2Field = value;
            }
        }
        
        public string WallInsulationExtension2
        {
            get
            {
                return this.wallInsulationExtension2Field;
            }
            set
            {
                this.wallInsulationExtension2Field = value;
            }
        }
        
        /// <summary>
        /// The known flag and the value are independent, as in every group, so reset the value
        /// explicitly if it must be cleared.
        /// </summary>
        public bool WallUValueKnownExtension2
        {
            get
            {
                return this.wallUValueKnownExtension2Field;
            }
            set
            {
                this.wallUValueKnownExtension2Field = value;
            }
        }
        
        public double WallUValueExtension2
        {
            get
            {
                return this.wallUValueExtension2Field;
            }
            set
            {
                this.wallUValueExtension2Field = value;
            }
        }
        
        public string WallUValueEvidenceExtension2
        {
            get
            {
                return this.wallUValueEvidenceExtension2Field;
            }
            set
            {
                this.wallUValueEvidenceExtension2Field = value;
            }
        }
        
        /// <summary>
        /// Insulation thickness stays as text here too. A null value and "" are both returned as
        /// stored.
        /// </summary>
        public string WallInsulationThicknessExtension2
        {
            get
            {
                return this.wallInsulationThicknessExtension2Field;
            }
            set
            {
                this.wallInsulationThicknessExtension2Field = value;
            }
        }
        
        public string WallInsulationEvidenceExtension2
        {
            get
            {
                return this.wallInsulationEvidenceExtension2Field;
            }
            set
            {
                this.wallInsulationEvidenceExtension2Field = value;
            }
        }
        
        public bool WallThicknessKnownExtension2
        {
            get
            {
                return this.wallThicknessKnownExtension2Field;
            }
            set
            {
                this.wallThicknessKnownExtension2Field = value;
            }
        }
        
        public double WallThicknessExtension2
        {
            get
            {
                return this.wallThicknessExtension2Field;
            }
            set
            {
                this.wallThicknessExtension2Field = value;
            }
        }
        
        public bool WallDryLiningPresentExtension2
        {
            get
            {
                return this.wallDryLiningPresentExtension2Field;
            }
            set
            {
                this.wallDryLiningPresentExtension2Field = value;
            }
        }
        
        /// <summary>
        /// The Alt partner of the second extension adds WallAreaExtension2Alt and, like the other
        /// extension Alt groups, has no sheltered flag.
        /// </summary>
        public string WallConstructionExtension2Alt
        {
            get
            {
                return this.wallConstructionExtension2AltField;
            }
            set
            {
                this.wallConstructionExtension2AltField = value;
            }
        }
        
        public string WallInsulationExtension2Alt
        {
            get
            {
                return this.wallInsulationExtension2AltField;
            }
            set
            {
                this.wallInsulationExtension2AltField = value;
            }
        }
        
        /// <summary>
        /// This has the same flag-without-reset behaviour as the other groups. It is not linked to
        /// the non-Alt extension 2 flag.
        /// </summary>
        public bool WallUValueKnownExtension2Alt
        {
            get
            {
                return this.wallUValueKnownExtension2AltField;
            }
            set
            {
                this.wallUValueKnownExtension2AltField = value;
            }
        }
        
        public double WallUValueExtension2Alt
        {
            get
            {
                return this.wallUValueExtension2AltField;
            }
            set
            {
                this.wallUValueExtension2AltField = value;
            }
        }
        
        public string WallUValueEvidenceExtension2Alt
        {
            get
            {
                return this.wallUValueEvidenceExtension2AltField;
            }
            set
            {
                this.wallUValueEvidenceExtension2AltField = value;
            }
        }
        
        public string WallInsulationThicknessExtension2Alt
        {
            get
            {
                return this.wallInsulationThicknessExtension2AltField;
            }
            set
            {
                this.wallInsulationThicknessExtension2AltField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension2Alt
        {
            get
            {
                return this.wallInsulationEvidenceExtension2AltField;
            }
            set
            {
                this.wallInsulationEvidenceExtension2AltField = value;
            }
        }
        
        public bool WallThicknessKnownExtension2Alt
        {
            get
            {
                return this.wallThicknessKnownExtension2AltField;
            }
            set
            {
                this.wallThicknessKnownExtension2AltField = value;
            }
        }
        
        public double WallThicknessExtension2Alt
        {
            get
            {
                return this.wallThicknessExtension2AltField;
            }
            set
            {
                this.wallThicknessExtension2AltField = value;
            }
        }
        
        public bool WallDryLiningPresentExtension2Alt
        {
            get
            {
                return this.wallDryLiningPresentExtension2AltField;
            }
            set
            {
                this.wallDryLiningPresentExtension2AltField = value;
            }
        }
        
        /// <summary>
        /// Any double is stored unchanged, including negative values and NaN.
        /// </summary>
        public double WallAreaExtension2Alt
        {
            get
            {
                return this.wallAreaExtension2AltField;
            }
            set
            {
                this.wallAreaExtension2AltField = value;
            }
        }
        
        /// <summary>
        /// The third extension group repeats the same member list with a 3 suffix. It is not linked
        /// to NoOfStoreysExtension3 or AgeBandExtension3.
        /// </summary>
        public string WallConstructionExtension3
        {
            get
            {
                return this.wallConstructionExtension3Field;
            }
            set
            {
                this.wallConstructionExtension3Field = value;
            }
        }
        
        public string WallInsulationExtension3
        {
            get
            {
                return this.wallInsulationExtension3Field;
            }
            set
            {
                this.wallInsulationExtension3Field = value;
            }
        }
        
        /// <summary>
        /// A false flag here does not zero WallUValueExtension3.
        /// </summary>
        public bool WallUValueKnownExtension3
        {
            get
            {
                return this.wallUValueKnownExtension3Field;
            }
            set
            {
                this.wallUValueKnownExtension3Field = value;
            }
        }
        
        public double WallUValueExtension3
        {
            get
            {
                return this.wallUValueExtension3Field;
            }
            set
            {
                this.wallUValueExtension3Field = value;
            }
        }
        
        public string WallUValueEvidenceExtension3
        {
            get
            {
                return this.wallUValueEvidenceExtension3Field;
            }
            set
            {
                this.wallUValueEvidenceExtension3Field = value;
            }
        }
        
        /// <summary>
        /// This is text, like the other insulation thickness properties, so it must be parsed
        /// before any numeric use.
        /// </summary>
        public string WallInsulationThicknessExtension3
        {
            get
            {
                return this.wallInsulationThicknessExtension3Field;
            }
            set
            {
                this.wallInsulationThicknessExtension3Field = value;
            }
        }
        
        public string WallInsulationEvidenceExtension3
        {
            get
            {
                return this.wallInsulationEvidenceExtension3Field;
            }
            set
            {
                this.wallInsulationEvidenceExtension3Field = value;
            }
        }
        
        public bool WallThicknessKnownExtension3
        {
            get
            {
                return this.wallThicknessKnownExtension3Field;
            }
            set
            {
                this.wallThicknessKnownExtension3Field = value;
            }
        }
        
        public double WallThicknessExtension3
        {
            get
            {
                return this.wallThicknessExtension3Field;
            }
            set
            {
                this.wallThicknessExtension3Field = value;
            }
        }
        
        public bool WallDryLiningPresentExtension3
        {
            get
            {
                return this.wallDryLiningPresentExtension3Field;
            }
            set
            {
                this.wallDryLiningPresentExtension3Field = value;
            }
        }
        
        /// <summary>
        /// The Alt partner of the third extension has the usual members plus WallAreaExtension3Alt.
        /// </summary>
        public string WallConstructionExtension3Alt
        {
            get
            {
                return this.wallConstructionExtension3AltField;
            }
            set
            {
                this.wallConstructionExtension3AltField = value;
            }
        }
        
        public string WallInsulationExtension3Alt
        {
            get
            {
                return this.wallInsulationExtension3AltField;
            }
            set
            {
                this.wallInsulationExtension3AltField = value;
            }
        }
        
        /// <summary>
        /// This is independent of the non-Alt extension 3 flag, and it does not clear its own
        /// paired value when set to false.
        /// </summary>
        public bool WallUValueKnownExtension3Alt
        {
            get
            {
                return this.wallUValueKnownExtension3AltField;
            }
            set
            {
                this.wallUValueKnownExtension3AltField = value;
            }
        }
        
        public double WallUValueExtension3Alt
        {
            get
            {
                return this.wallUValueExtension3AltField;
            }
            set
            {
                this.wallUValueExtension3AltField = value;
            }
        }
        
        public string WallUValueEvidenceExtension3Alt
        {
            get
            {
                return this.wallUValueEvidenceExtension3AltField;
            }
            set
            {
                this.wallUValueEvidenceExtension3AltField = value;
            }
        }
        
        public string WallInsulationThicknessExtension3Alt
        {
            get
            {
                return this.wallInsulationThicknessExtension3AltField;
            }
            set
            {
                this.wallInsulationThicknessExtension3AltField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension3Alt
        {
            get
            {
                return this.wallInsulationEvidenceExtension3AltField;
            }
            set
            {
                this.wallInsulationEvidenceExtension3AltField = value;
            }
        }
        
        public bool WallThicknessKnownExtension3Alt
        {
            get
            {
                return this.wallThicknessKnownExtension3AltField;
            }
            set
            {
                this.wallThicknessKnownExtension3AltField = value;
            }
        }
        
        public double WallThicknessExtension3Alt
        {
            get
            {
                return this.wallThicknessExtension3AltField;
            }
            set
            {
                this.wallThicknessExtension3AltField = value;
            }
        }
        
        public bool WallDryLiningPresentExtension3Alt
        {
            get
            {
                return this.wallDryLiningPresentExtension3AltField;
            }
            set
            {
                this.wallDryLiningPresentExtension3AltField = value;
            }
        }
        
        /// <summary>
        /// This area is kept per Alt group. Summing the alternative areas across groups is left to
        /// the caller; for example, 4.5 + 2.0 + 0 + 0 = 6.5.
        /// </summary>
        public double WallAreaExtension3Alt
        {
            get
            {
                return this.wallAreaExtension3AltField;
            }
            set
            {
                this.wallAreaExtension3AltField = value;
            }
        }
        
        /// <summary>
        /// The fourth extension group is the last non-Alt wall group and carries the same members
        /// as the others, with a 4 suffix.
        /// </summary>
        public string WallConstructionExtension4
        {
            get
            {
                return this.wallConstructionExtension4Field;
            }
            set
            {
                this.wallConstructionExtension4Field = value;
            }
        }
        
        public string WallInsulationExtension4
        {
            get
            {
                return this.wallInsulationExtension4Field;
            }
            set
            {
                this.wallInsulationExtension4Field = value;
            }
        }
        
        /// <summary>
        /// The known flag and the value are independent, as in every other wall group.
        /// </summary>
        public bool WallUValueKnownExtension4
        {
            get
            {
                return this.wallUValueKnownExtension4Field;
            }
            set
            {
                this.wallUValueKnownExtension4Field = value;
            }
        }
        
        public double WallUValueExtension4
        {
            get
            {
                return this.wallUValueExtension4Field;
            }
            set
            {
                this.wallUValueExtension4Field = value;
            }
        }
        
        public string WallUValueEvidenceExtension4
        {
            get
            {
                return this.wallUValueEvidenceExtension4Field;
            }
            set
            {
                this.wallUValueEvidenceExtension4Field = value;
            }
        }
        
        /// <summary>
        /// This is text, and it is returned exactly as stored.
        /// </summary>
        public string WallInsulationThicknessExtension4
        {
            get
            {
                return this.wallInsulationThicknessExtension4Field;
            }
            set
            {
                this.wallInsulationThicknessExtension4Field = value;
            }
        }
        
        public string WallInsulationEvidenceExtension4
        {
            get
            {
                return this.wallInsulationEvidenceExtension4Field;
            }
            set
            {
                this.wallInsulationEvidenceExtension4Field = value;
            }
        }
        
        public bool WallThicknessKnownExtension4
        {
            get
            {
                return this.wallThicknessKnownExtension4Field;
            }
            set
            {
                this.wallThicknessKnownExtension4Field = value;
            }
        }
        
        public double WallThicknessExtension4
        {
            get
            {
                return this.wallThicknessExtension4Field;
            }
            set
            {
                this.wallThicknessExtension4Field = value;
            }
        }
        
        public bool WallDryLiningPresentExtension4
        {
            get
            {
                return this.wallDryLiningPresentExtension4Field;
            }
            set
            {
                this.wallDryLiningPresentExtension4Field = value;
            }
        }
        
        /// <summary>
        /// This is the last Alt wall group. It has the usual members plus WallAreaExtension4Alt and
        /// no sheltered flag.
        /// </summary>
        public string WallConstructionExtension4Alt
        {
            get
            {
                return this.wallConstructionExtension4AltField;
            }
            set
            {
                this.wallConstructionExtension4AltField = value;
            }
        }
        
        public string WallInsulationExtension4Alt
        {
            get
            {
                return this.wallInsulationExtension4AltField;
            }
            set
            {
                this.wallInsulationExtension4AltField = value;
            }
        }
        
        /// <summary>
        /// A false flag here does not clear WallUValueExtension4Alt.
        /// </summary>
        public bool WallUValueKnownExtension4Alt
        {
            get
            {
                return this.wallUValueKnownExtension4AltField;
            }
            set
            {
                this.wallUValueKnownExtension4AltField = value;
            }
        }
        
        public double WallUValueExtension4Alt
        {
            get
            {
                return this.wallUValueExtension4AltField;
            }
            set
            {
                this.wallUValueExtension4AltField = value;
            }
        }
        
        public string WallUValueEvidenceExtension4Alt
        {
            get
            {
                return this.wallUValueEvidenceExtension4AltField;
            }
            set
            {
                this.wallUValueEvidenceExtension4AltField = value;
            }
        }
        
        public string WallInsulationThicknessExtension4Alt
        {
            get
            {
                return this.wallInsulationThicknessExtension4AltField;
            }
            set
            {
                this.wallInsulationThicknessExtension4AltField = value;
            }
        }
        
        public string WallInsulationEvidenceExtension4Alt
        {
            get
            {
                return this.wallInsulationEvidenceExtension4AltField;
            }
            set
            {
                this.wallInsulationEvidenceExtension4AltField = value;
            }
        }
        
        public bool WallThicknessKnownExtension4Alt
        {
            get
            {
                return this.wallThicknessKnownExtension4AltField;
            }
            set
            {
                this.wallThicknessKnownExtension4AltField = value;
            }
        }
        
        public double WallThicknessExtension4Alt
        {
            get
            {
                return this.wallThicknessExtension4AltField;
            }
            set
            {
                this.wallThicknessExtension4AltField = value;
            }
        }
        
        public bool WallDryLiningPresentExtension4Alt
        {
            get
            {
                return this.wallDryLiningPresentExtension4AltField;
            }
            set
            {
                this.wallDryLiningPresentExtension4AltField = value;
            }
        }
        
        /// <summary>
        /// This is the final wall-area slot. Like the other area properties, it accepts any double
        /// without a check.
        /// </summary>
        public double WallAreaExtension4Alt
        {
            get
            {
                return this.wallAreaExtension4AltField;
            }
            set
            {
                this.wallAreaExtension4AltField = value;
            }
        }
        
        /// <summary>
        /// The main window area is a string, while the wall areas are doubles. Readers must parse
        /// it before using it in arithmetic, and a value such as "" or "n/a" would make
        /// double.Parse throw FormatException.
        /// </summary>
        public string WindowAreaMain
        {
            get
            {
                return this.windowAreaMainField;
            }
            set
            {
                this.windowAreaMainField = value;
            }
        }
        
        /// <summary>
        /// This is a plain bool and is independent of DoubleGlazingPercentageMain. A true value
        /// does not require the percentage to be below 100.
        /// </summary>
        public bool DoubleGlazingMultipleMain
        {
            get
            {
                return this.doubleGlazingMultipleMainField;
            }
            set
            {
                this.doubleGlazingMultipleMainField = value;
            }
        }
        
        /// <summary>
        /// This is an int with no clamp to 0–100, so 150 or -5 is stored as given. Callers using it
        /// as a fraction should divide by 100.0, not 100; for example, 60 / 100 is 0 in int
        /// arithmetic, while 60 / 100.0 is 0.6.
        /// </summary>
        public int DoubleGlazingPercentageMain
        {
            get
            {
                return this.doubleGlazingPercentageMainField;
            }
            set
            {
                this.doubleGlazingPercentageMainField = value;
            }
        }
        
        /// <summary>
        /// This flag applies to the U and G values below, but it is not enforced. A false flag
        /// leaves both doubles as they were.
        /// </summary>
        public bool DoubleGlazingValuesKnown
        {
            get
            {
                return this.doubleGlazingValuesKnownField;
            }
            set
            {
                this.doubleGlazingValuesKnownField = value;
            }
        }
        
        /// <summary>
        /// This is a double that takes any value. It keeps whatever was last assigned, whatever
        /// DoubleGlazingValuesKnown says.
        /// </summary>
        public double DoubleGlazingUValue
        {
            get
            {
                return this.doubleGlazingUValueField;
            }
            set
            {
                this.doubleGlazingUValueField = value;
            }
        }
        
        /// <summary>
        /// This is independent of DoubleGlazingUValue. No range check is applied, so values above 1
        /// or below 0 are stored.
        /// </summary>
        public double DoubleGlazingGValue
        {
            get
            {
                return this.doubleGlazingGValueField;
            }
            set
            {
                this.doubleGlazingGValueField = value;
            }
        }
        
        /// <summary>
        /// This is free text and is not required to be set when DoubleGlazingValuesKnown is true.
        /// </summary>
        public string DoubleGlazingSource
        {
            get
            {
                return this.doubleGlazingSourceField;
            }
            set
            {
                this.doubleGlazingSourceField = value;
            }
        }
        
        /// <summary>
        /// This is a string with no validation. The type and the installed field below are
        /// unrelated to each other here.
        /// </summary>
        public string DoubleGlazingTypeMain
        {
            get
            {
                return this.doubleGlazingTypeMainField;
            }
            set
            {
                this.doubleGlazingTypeMainField = value;
            }
        }
        
        /// <summary>
        /// This is stored as text rather than a date or number, so ordering compares strings, and
        /// "10" sorts before "9" under ordinal comparison.
        /// </summary>
        public string DoubleGlazingInstalledMain
        {
            get
            {
                return this.doubleGlazingInstalledMainField;
            }
            set
            {
                this.doubleGlazingInstalledMainField = value;
            }
        }
        
        /// <summary>
        /// The window locations are twelve numbered string slots rather than a collection. Each
        /// slot is independent, gaps are allowed (for example, 1 and 3 set with 2 left empty), and
        /// readers must visit every slot by name.
        /// </summary>
        public string WindowLocation1
        {
            get
            {
                return this.windowLocation1Field;
            }
            set
            {
                this.windowLocation1Field = value;
            }
        }
        
        public string WindowLocation2
        {
            get
            {
                return this.windowLocation2Field;
            }
            set
            {
                this.windowLocation2Field = value;
            }
        }
        
        public string WindowLocation3
        {
            get
            {
                return this.windowLocation3Field;
            }
            set
            {
                this.windowLocation3Field = value;
            }
        }
        
        public string WindowLocation4
        {
            get
            {
                return this.windowLocation4Field;
            }
            set
            {
                this.windowLocation4Field = value;
            }
        }
        
        public string WindowLocation5
        {
            get
            {
                return this.windowLocation5Field;
            }
            set
            {
                this.windowLocation5Field = value;
            }
        }
        
        public string WindowLocation6
        {
            get
            {
                return this.windowLocation6Field;
            }
            set
            {
                this.windowLocation6Field = value;
            }
        }
        
        public string WindowLocation7
        {
            get
            {
                return this.windowLocation7Field;
            }
            set
            {
                this.windowLocation7Field = value;
            }
        }
        
        public string WindowLocation8
        {
            get
            {
                return this.windowLocation8Field;
            }
            set
            {
                this.windowLocation8Field = value;
            }
        }
        
        public string WindowLocation9
        {
            get
            {
                return this.windowLocation9Field;
            }
            set
            {
                this.windowLocation9Field = value;
            }
        }
        
        /// <summary>
        /// The location slots continue past the orientation slots: there are twelve locations but
        /// eight orientations. For indexes 9–12 only a location can be stored.
        /// </summary>
        public string WindowLocation10
        {
            get
            {
                return this.windowLocation10Field;
            }
            set
            {
                this.windowLocation10Field = value;
            }
        }
        
        public string WindowLocation11
        {
            get
            {
                return this.windowLocation11Field;
            }
            set
            {
                this.windowLocation11Field = value;
            }
        }
        
        /// <summary>
        /// This is the last location slot. A thirteenth window location has no property in this
        /// class.
        /// </summary>
        public string WindowLocation12
        {
            get
            {
                return this.windowLocation12Field;
            }
            set
            {
                this.windowLocation12Field = value;
            }
        }
        
        /// <summary>
        /// The orientation slots are numbered strings with no link to the location slot of the same
        /// index. Setting WindowOrientation3 does not require WindowLocation3.
        /// </summary>
        public string WindowOrientation1
        {
            get
            {
                return this.windowOrientation1Field;
            }
            set
            {
                this.windowOrientation1Field = value;
            }
        }
        
        public string WindowOrientation2
        {
            get
            {
                return this.windowOrientation2Field;
            }
            set
            {
                this.windowOrientation2Field = value;
            }
        }
        
        public string WindowOrientation3
        {
            get
            {
                return this.windowOrientation3Field;
            }
            set
            {
                this.windowOrientation3Field = value;
            }
        }
        
        public string WindowOrientation4
        {
            get
            {
                return this.windowOrientation4Field;
            }
            set
            {
                this.windowOrientation4Field = value;
            }
        }
        
        public string WindowOrientation5
        {
            get
            {
                return this.windowOrientation5Field;
            }
            set
            {
                this.windowOrientation5Field = value;
            }
        }
        
        public string WindowOrientation6
        {
            get
            {
                return this.windowOrientation6Field;
            }
            set
            {
                this.windowOrientation6Field = value;
            }
        }
        
        public string WindowOrientation7
        {
            get
            {
                return this.windowOrientation7Field;
            }
            set
            {
                this.windowOrientation7Field = value;
            }
        }
        
        public string WindowOrientation8
        {
            get
            {
                return this.windowOrientation8Field;
            }
            set
            {
                // This is the last orientation slot, and it is returned exactly as stored, null
                // included.
                this.windowOrientation8Field = value;
            }
        }
    }
}
