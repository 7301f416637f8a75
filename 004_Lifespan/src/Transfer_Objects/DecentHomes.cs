/*
 * Holds one survey record for a property as a flat set of public fields: per-item compliance
 * flags, costs, minimum costs, cost-override and completion flags, and age text and poor-condition
 * flags for the DH2 items. The items fall into four numbered categories, each with summary fields,
 * and the record has its own overall totals. Generic callers pass a DecentHomesFieldName value
 * (or, for reading a minimum cost, a column-name string) to the Get/Set accessors, which switch to
 * the matching field and throw on any value they do not list. The copy constructor backs Clone,
 * and Equals compares field by field while GetHashCode uses only DHCode and PropertyCode. The
 * summary fields are stored, not derived: no code here recomputes them when an item changes.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Implements ICloneable through the copy constructor. Every field is a value type, a nullable
    /// struct or an immutable string, so a copy shares no mutable state with its source. The three
    /// FieldNameSuffix properties are computed on each read and hold no state of their own. Any
    /// field added to the class must also be added to the copy constructor and to Equals. If it is
    /// not, clones silently lose it and comparisons ignore it.
    /// </summary>
    public class DecentHomes : ICloneable
    {

        #region Fields

        /// <summary>
        /// Null means no archive date is held. Equals compares this with the lifted nullable
        /// operator, so two nulls match and a null never matches a date.
        /// </summary>
        public DateTime? ArchiveDate;
        /// <summary>
        /// DHCode and PropertyCode are the only inputs to GetHashCode. Changing either on an object
        /// already held as a key in a hash-based collection leaves it filed under its old hash, so
        /// lookups for it then fail.
        /// </summary>
        public int DHCode;
        /// <summary>
        /// Free text that is copied and compared as is. Nothing in this class reads or validates
        /// it.
        /// </summary>
        public string DwellingType;
        public int PropertyCode;
        /// <summary>
        /// A plain flag carried through Clone and Equals. No method here sets it, so it changes
        /// only when a caller writes it directly.
        /// </summary>
        public bool Updated;
        /// <summary>
        /// Survey and reschedule dates are both nullable and both take part in Equals. There, null
        /// equals only null, and two dates compare by tick count.
        /// </summary>
        public DateTime? SurveyDate;
        public DateTime? RescheduleDate;
        /// <summary>
        /// Compared in Equals with the string equality operator, which is ordinal and
        /// case-sensitive. So "abc" and "ABC" differ, and so do null and an empty string.
        /// </summary>
        public string Comments;

        /// <summary>
        /// The override flag and its reason sit next to the computed-style Compliant field but are
        /// not linked to it by any code here. Setting CompliantOverride leaves Compliant unchanged,
        /// and the reason text is never checked against the flag.
        /// </summary>
        public bool CompliantOverride;
        /// <summary>
        /// The reason is held as text only. As with the other strings, Equals treats a null reason
        /// and an empty one as different values.
        /// </summary>
        public string CompliantOverrideReason;
        public string SurveyorName;

        /// <summary>
        /// Record-wide summary: overall compliance, two cost totals and two counts. No method here
        /// derives them from the per-category summaries, so they keep whatever was last assigned:
        /// false and zero on a new object.
        /// </summary>
        public bool Compliant;
        /// <summary>
        /// Costs throughout the class are doubles. They are copied exactly and compared exactly in
        /// Equals, with no rounding or tolerance applied.
        /// </summary>
        public double MinimumCost;
        public double TotalCost;
        /// <summary>
        /// The counts are Int16, with a range of -32768 to 32767. A caller summing into an int must
        /// cast before storing, and a cast without overflow checking wraps values above 32767 to
        /// negative ones.
        /// </summary>
        public Int16 TotalNonCompliantAttributes;
        /// <summary>
        /// Kept separately from TotalNonCompliantAttributes. Nothing here relates the attribute
        /// count to the category count.
        /// </summary>
        public Int16 TotalNonCompliantCategories;

        #region Decent Homes 1

        /// <summary>
        /// Each DH1 item is a group of four fields: compliance flag, cost, minimum cost and
        /// cost-override flag. GetItemCompliant, GetItemCost, GetItemCostOverride and their setters
        /// reach the group by the enum values DH1_1 to DH1_9. The generic read of a minimum cost
        /// instead goes through GetItemMinimumCost with a string such as "DH1_1MinimumCost".
        /// </summary>
        public bool DH1_1;
        public double DH1_1Cost;
        public double DH1_1MinimumCost;
        /// <summary>
        /// Override flags are plain bools read and written through Get/SetItemCostOverride. This
        /// class never uses them to choose between Cost and MinimumCost: GetItemCost returns the
        /// Cost field either way.
        /// </summary>
        public bool DH1_1Override;

        public bool DH1_2;
        public double DH1_2Cost;
        public double DH1_2MinimumCost;
        public bool DH1_2Override;

        public bool DH1_3;
        public double DH1_3Cost;
        public double DH1_3MinimumCost;
        public bool DH1_3Override;

        public bool DH1_4;
        public double DH1_4Cost;
        public double DH1_4MinimumCost;
        public bool DH1_4Override;

        public bool DH1_5;
        public double DH1_5Cost;
        public double DH1_5MinimumCost;
        public bool DH1_5Override;

        public bool DH1_6;
        public double DH1_6Cost;
        public double DH1_6MinimumCost;
        public bool DH1_6Override;

        public bool DH1_7;
        public double DH1_7Cost;
        public double DH1_7MinimumCost;
        public bool DH1_7Override;

        public bool DH1_8;
        public double DH1_8Cost;
        public double DH1_8MinimumCost;
        public bool DH1_8Override;

        public bool DH1_9;
        public double DH1_9Cost;
        public double DH1_9MinimumCost;
        public bool DH1_9Override;

        /// <summary>
        /// Completion flags for DH1_1 to DH1_9 have no switch accessor, so callers read and write
        /// them as fields. Like the rest, they are copied by the copy constructor and compared in
        /// Equals.
        /// </summary>
        public bool DH1_1Completed;
        public bool DH1_2Completed;
        public bool DH1_3Completed;
        public bool DH1_4Completed;
        public bool DH1_5Completed;
        public bool DH1_6Completed;
        public bool DH1_7Completed;
        public bool DH1_8Completed;
        public bool DH1_9Completed;
        #endregion

        #region calculated Decent Homes 1

        /// <summary>
        /// DH1 summary fields. Nothing in this class fills them from DH1_1 to DH1_9, so after
        /// SetItemCompliant or SetItemCost they keep their old values until the caller recomputes
        /// and assigns them.
        /// </summary>
        public bool DH1Compliant;
        public double DH1MinimumCost;
        public Int16 DH1NonCompliantAttributes;
        public double DH1TotalCost;
        #endregion
        #region Decent Homes 2


        /// <summary>
        /// The compliance flags for DH2Key1 to DH2Key11 are reached through the matching enum
        /// values. Their cost, minimum cost and override fields follow, declared with 10 and 11
        /// first. Declaration order has no effect, because the accessors, the copy constructor and
        /// Equals all name each field explicitly.
        /// </summary>
        public bool DH2Key1;
        public bool DH2Key2;
        public bool DH2Key3;
        public bool DH2Key4;
        public bool DH2Key5;
        public bool DH2Key6;
        public bool DH2Key7;
        public bool DH2Key8;
        public bool DH2Key9;
        public bool DH2Key10;
        public bool DH2Key11;
        /// <summary>
        /// The cost, minimum cost and override trio for each key item follows the same pattern as
        /// DH1. For example, the DH2Key10 enum value maps to DH2Key10Cost in GetItemCost and
        /// SetItemCost, and the string "DH2Key10MinimumCost" maps to DH2Key10MinimumCost in
        /// GetItemMinimumCost.
        /// </summary>
        public double DH2Key10Cost;
        public double DH2Key10MinimumCost;
        public bool DH2Key10Override;
        public double DH2Key11Cost;
        public double DH2Key11MinimumCost;
        public bool DH2Key11Override;
        public double DH2Key1Cost;
        public double DH2Key1MinimumCost;
        public bool DH2Key1Override;
        public double DH2Key2Cost;
        public double DH2Key2MinimumCost;
        public bool DH2Key2Override;
        public double DH2Key3Cost;
        public double DH2Key3MinimumCost;
        public bool DH2Key3Override;
        public double DH2Key4Cost;
        public double DH2Key4MinimumCost;
        public bool DH2Key4Override;
        public double DH2Key5Cost;
        public double DH2Key5MinimumCost;
        public bool DH2Key5Override;
        public double DH2Key6Cost;
        public double DH2Key6MinimumCost;
        public bool DH2Key6Override;
        public double DH2Key7Cost;
        public double DH2Key7MinimumCost;
        public bool DH2Key7Override;
        public double DH2Key8Cost;
        public double DH2Key8MinimumCost;
        public bool DH2Key8Override;
        public double DH2Key9Cost;
        public double DH2Key9MinimumCost;
        public bool DH2Key9Override;


        /// <summary>
        /// Age is free text, returned unchanged by GetItemAge. No parsing happens here, so a null
        /// or empty value passes straight through to the caller, and on a new object every age is
        /// null.
        /// </summary>
        public string DH2KeyAge1;
        public string DH2KeyAge10;
        public string DH2KeyAge11;
        public string DH2KeyAge2;
        public string DH2KeyAge3;
        public string DH2KeyAge4;
        public string DH2KeyAge5;
        public string DH2KeyAge6;
        public string DH2KeyAge7;
        public string DH2KeyAge8;
        public string DH2KeyAge9;
        /// <summary>
        /// Poor-condition flags, read through GetItemPoor. Like the ages, they exist only for the
        /// eleven key and three other DH2 items, which is why GetItemAge and GetItemPoor throw for
        /// DH1, DH3 and DH4 names.
        /// </summary>
        public bool DH2KeyPoor1;
        public bool DH2KeyPoor10;
        public bool DH2KeyPoor11;
        public bool DH2KeyPoor2;
        public bool DH2KeyPoor3;
        public bool DH2KeyPoor4;
        public bool DH2KeyPoor5;
        public bool DH2KeyPoor6;
        public bool DH2KeyPoor7;
        public bool DH2KeyPoor8;
        public bool DH2KeyPoor9;

        /// <summary>
        /// Completion flags for the fourteen DH2 items, the three Other ones included. None of them
        /// has a switch accessor; they are reached directly as fields.
        /// </summary>
        public bool DH2Key1Completed;
        public bool DH2Key2Completed;
        public bool DH2Key3Completed;
        public bool DH2Key4Completed;
        public bool DH2Key5Completed;
        public bool DH2Key6Completed;
        public bool DH2Key7Completed;
        public bool DH2Key8Completed;
        public bool DH2Key9Completed;
        public bool DH2Key10Completed;
        public bool DH2Key11Completed;
        public bool DH2Other1Completed;
        public bool DH2Other2Completed;
        public bool DH2Other3Completed;

        #endregion
        #region calculated Decent Homes 2
        /// <summary>
        /// DH2 key-item sub-summary. It is stored next to the DH2Other sub-summary and the
        /// category-wide DH2 summary, and no code here combines the three.
        /// </summary>
        public bool DH2KeyCompliant;
        public double DH2KeyMinimumCost;
        public double DH2KeyTotalCost;
        /// <summary>
        /// Int16 like the other counts. In Equals this count is not among the fields compared, so a
        /// difference here alone does not make two objects unequal.
        /// </summary>
        public Int16 DH2KeyNonCompliantAttributes;

        /// <summary>
        /// Although declared among the calculated values, DH2Other1 to DH2Other3 and their cost,
        /// minimum cost and override fields are per-item inputs. GetItemCompliant, GetItemCost,
        /// GetItemCostOverride and their setters switch to them for the DH2Other1 to DH2Other3 enum
        /// values.
        /// </summary>
        public bool DH2Other1;
        public bool DH2Other2;
        public bool DH2Other3;
        public double DH2Other1Cost;
        public double DH2Other1MinimumCost;
        public bool DH2Other1Override;
        public double DH2Other2Cost;
        public double DH2Other2MinimumCost;
        public bool DH2Other2Override;
        public double DH2Other3Cost;
        public double DH2Other3MinimumCost;
        public bool DH2Other3Override;

        /// <summary>
        /// Age text and poor flags for the three other items. GetItemAge and GetItemPoor return
        /// these for DH2Other1 to DH2Other3, in the same way as the key items.
        /// </summary>
        public string DH2OtherAge1;
        public string DH2OtherAge2;
        public string DH2OtherAge3;
        public bool DH2OtherPoor1;
        public bool DH2OtherPoor2;
        public bool DH2OtherPoor3;

        /// <summary>
        /// DH2Other sub-summary: cost totals, compliance and a count. Like the other summaries, it
        /// is stored rather than derived.
        /// </summary>
        public double DH2OtherMinimumCost;
        public double DH2OtherTotalCost;
        public bool DH2OtherCompliant;
        public Int16 DH2OtherNonCompliantAttributes;

        /// <summary>
        /// Category-wide DH2 summary. It is separate from the key and other sub-summaries above,
        /// and nothing here adds those together to fill it.
        /// </summary>
        public bool DH2Compliant;
        public double DH2MinimumCost;
        public Int16 DH2NonCompliantAttributes;
        public double DH2TotalCost;
        #endregion
        #region Decent Homes 3

        /// <summary>
        /// DH3_1 to DH3_6 follow the same four-field pattern as DH1: compliance flag, cost, minimum
        /// cost and override. The enum values DH3_1 to DH3_6 and the strings "DH3_1MinimumCost" to
        /// "DH3_6MinimumCost" select them in the accessors.
        /// </summary>
        public bool DH3_1;
        public double DH3_1Cost;
        public double DH3_1MinimumCost;
        public bool DH3_1Override;
        public bool DH3_2;
        public double DH3_2Cost;
        public double DH3_2MinimumCost;
        public bool DH3_2Override;
        public bool DH3_3;
        public double DH3_3Cost;
        public double DH3_3MinimumCost;
        public bool DH3_3Override;
        public bool DH3_4;
        public double DH3_4Cost;
        public double DH3_4MinimumCost;
        public bool DH3_4Override;
        public bool DH3_5;
        public double DH3_5Cost;
        public double DH3_5MinimumCost;
        public bool DH3_5Override;
        public bool DH3_6;
        public double DH3_6Cost;
        public double DH3_6MinimumCost;
        public bool DH3_6Override;

        /// <summary>
        /// DH3 completion flags, reached only as fields, like those of the other categories.
        /// </summary>
        public bool DH3_1Completed;
        public bool DH3_2Completed;
        public bool DH3_3Completed;
        public bool DH3_4Completed;
        public bool DH3_5Completed;
        public bool DH3_6Completed;
        #endregion
        #region calculated Decent Homes 3

        /// <summary>
        /// DH3 summary, stored as assigned. Changing a DH3 item through a setter does not update
        /// it.
        /// </summary>
        public bool DH3Compliant;
        public double DH3MinimumCost;
        public Int16 DH3NonCompliantAttributes;
        public double DH3TotalCost;
        #endregion
        #region Decent Homes 4


        /// <summary>
        /// For DH4, compliance has its own field names because DH4_1 to DH4_3 are strings.
        /// GetItemCompliant and SetItemCompliant map the DH4_1 to DH4_3 enum values to these bools
        /// and never touch the strings.
        /// </summary>
        public bool DH4_1Compliant;
        public bool DH4_2Compliant;
        public bool DH4_3Compliant;
        /// <summary>
        /// Text value whose leading characters are returned by DH4_1FieldNameSuffix. It starts as
        /// null on a new object and must be assigned before that property is read.
        /// </summary>
        public string DH4_1;
        public double DH4_1Cost;
        public double DH4_1MinimumCost;
        public bool DH4_1Override;
        /// <summary>
        /// Same role as DH4_1 for DH4_2FieldNameSuffix. The suffix here is cut to two characters
        /// and is not trimmed.
        /// </summary>
        public string DH4_2;
        public double DH4_2Cost;
        public double DH4_2MinimumCost;
        public bool DH4_2Override;
        public string DH4_3;
        public double DH4_3Cost;
        public double DH4_3MinimumCost;
        public bool DH4_3Override;

        /// <summary>
        /// DH4 completion flags, reached only as fields.
        /// </summary>
        public bool DH4_1Completed;
        public bool DH4_2Completed;
        public bool DH4_3Completed;

        /// <summary>
        /// Returns DH4_1 cut to at most three characters, trimming only when a cut happens. For
        /// example, "AB Rest" becomes "AB " and then "AB", and "ABCD" becomes "ABC". A string of
        /// length three or less is returned untouched, so "AB " keeps its trailing space. Reading
        /// this while DH4_1 is null throws NullReferenceException at the Length check.
        /// </summary>
        public string DH4_1FieldNameSuffix
        {
            get
            {
                if (DH4_1.Length > 3) return DH4_1.Substring(0, 3).Trim();
                return DH4_1;
            }
        }

        /// <summary>
        /// Returns the first two characters of DH4_2 with no trimming, unlike the DH4_1 suffix.
        /// "XYZ" gives "XY", "A B" gives "A " with its space kept, and a string of length two or
        /// less comes back whole. A null DH4_2 throws NullReferenceException.
        /// </summary>
        public string DH4_2FieldNameSuffix
        {
            get
            {
                if (DH4_2.Length > 2) return DH4_2.Substring(0, 2);
                return DH4_2;
            }
        }

        /// <summary>
        /// Same rule as DH4_2FieldNameSuffix, applied to DH4_3. The result is the first two
        /// characters, untrimmed, or the whole string when it is two characters or shorter. A null
        /// DH4_3 throws.
        /// </summary>
        public string DH4_3FieldNameSuffix
        {
            get
            {
                if (DH4_3.Length > 2) return DH4_3.Substring(0, 2);
                return DH4_3;
            }
        }

        #endregion
        #region Calculated Summary of Decent Homes 4

        /// <summary>
        /// DH4 summary, stored as assigned, like the other categories' summaries.
        /// </summary>
        public bool DH4Compliant;
        public double DH4MinimumCost;
        public Int16 DH4NonCompliantAttributes;
        public double DH4TotalCost;
        #endregion

        #endregion

        #region Constructors

        /// <summary>
        /// Leaves every field at its default: strings and nullable dates null, numbers 0, bools
        /// false. The FieldNameSuffix properties therefore throw on a fresh object until the DH4
        /// strings are assigned.
        /// </summary>
        public DecentHomes()
        {
        }

        /// <summary>
        /// Copies o field by field and backs Clone. o must not be null: the first read, o.Comments,
        /// then throws NullReferenceException before anything is copied. The assignments are
        /// independent of each other, so their order has no effect on the result.
        /// </summary>
        public DecentHomes(DecentHomes o)
        {
            Comments = o.Comments;
            Compliant = o.Compliant;
            CompliantOverride = o.CompliantOverride;
            CompliantOverrideReason = o.CompliantOverrideReason;
            DH1_1 = o.DH1_1;
            DH1_1Cost = o.DH1_1Cost;
            DH1_1MinimumCost = o.DH1_1MinimumCost;
            DH1_1Override = o.DH1_1Override;
            DH1_2 = o.DH1_2;
            DH1_2Cost = o.DH1_2Cost;
            DH1_2MinimumCost = o.DH1_2MinimumCost;
            DH1_2Override = o.DH1_2Override;
            DH1_3 = o.DH1_3;
            DH1_3Cost = o.DH1_3Cost;
            DH1_3MinimumCost = o.DH1_3MinimumCost;
            DH1_3Override = o.DH1_3Override;
            DH1_4 = o.DH1_4;
            DH1_4Cost = o.DH1_4Cost;
            DH1_4MinimumCost = o.DH1_4MinimumCost;
            DH1_4Override = o.DH1_4Override;
            DH1_5 = o.DH1_5;
            DH1_5Cost = o.DH1_5Cost;
            DH1_5MinimumCost = o.DH1_5MinimumCost;
            DH1_5Override = o.DH1_5Override;
            DH1_6 = o.DH1_6;
            DH1_6Cost = o.DH1_6Cost;
            DH1_6MinimumCost = o.DH1_6MinimumCost;
            DH1_6Override = o.DH1_6Override;
            DH1_7 = o.DH1_7;
            DH1_7Cost = o.DH1_7Cost;
            DH1_7MinimumCost = o.DH1_7MinimumCost;
            DH1_7Override = o.DH1_7Override;
            DH1_8 = o.DH1_8;
            DH1_8Cost = o.DH1_8Cost;
            DH1_8MinimumCost = o.DH1_8MinimumCost;
            DH1_8Override = o.DH1_8Override;
            DH1_9 = o.DH1_9;
            DH1_9Cost = o.DH1_9Cost;
            DH1_9MinimumCost = o.DH1_9MinimumCost;
            DH1_9Override = o.DH1_9Override;
            // Category summary fields are copied as stored and not recomputed. A clone therefore
            // carries exactly the same totals and counts as its source, whether or not those match
            // its items.
            DH1Compliant = o.DH1Compliant;
            DH1MinimumCost = o.DH1MinimumCost;
            DH1NonCompliantAttributes = o.DH1NonCompliantAttributes;
            DH1TotalCost = o.DH1TotalCost;
            DH2Compliant = o.DH2Compliant;
            DH2Key1 = o.DH2Key1;
            DH2Key10 = o.DH2Key10;
            DH2Key10Cost = o.DH2Key10Cost;
            DH2Key10MinimumCost = o.DH2Key10MinimumCost;
            DH2Key10Override = o.DH2Key10Override;
            DH2Key11 = o.DH2Key11;
            DH2Key11Cost = o.DH2Key11Cost;
            DH2Key11MinimumCost = o.DH2Key11MinimumCost;
            DH2Key11Override = o.DH2Key11Override;
            DH2Key1Cost = o.DH2Key1Cost;
            DH2Key1MinimumCost = o.DH2Key1MinimumCost;
            DH2Key1Override = o.DH2Key1Override;
            DH2Key2 = o.DH2Key2;
            DH2Key2Cost = o.DH2Key2Cost;
            DH2Key2MinimumCost = o.DH2Key2MinimumCost;
            DH2Key2Override = o.DH2Key2Override;
            DH2Key3 = o.DH2Key3;
            DH2Key3Cost = o.DH2Key3Cost;
            DH2Key3MinimumCost = o.DH2Key3MinimumCost;
            DH2Key3Override = o.DH2Key3Override;
            DH2Key4 = o.DH2Key4;
            DH2Key4Cost = o.DH2Key4Cost;
            DH2Key4MinimumCost = o.DH2Key4MinimumCost;
            DH2Key4Override = o.DH2Key4Override;
            DH2Key5 = o.DH2Key5;
            DH2Key5Cost = o.DH2Key5Cost;
            DH2Key5MinimumCost = o.DH2Key5MinimumCost;
            DH2Key5Override = o.DH2Key5Override;
            DH2Key6 = o.DH2Key6;
            DH2Key6Cost = o.DH2Key6Cost;
            DH2Key6MinimumCost = o.DH2Key6MinimumCost;
            DH2Key6Override = o.DH2Key6Override;
            DH2Key7 = o.DH2Key7;
            DH2Key7Cost = o.DH2Key7Cost;
            DH2Key7MinimumCost = o.DH2Key7MinimumCost;
            DH2Key7Override = o.DH2Key7Override;
            DH2Key8 = o.DH2Key8;
            DH2Key8Cost = o.DH2Key8Cost;
            DH2Key8MinimumCost = o.DH2Key8MinimumCost;
            DH2Key8Override = o.DH2Key8Override;
            DH2Key9 = o.DH2Key9;
            DH2Key9Cost = o.DH2Key9Cost;
            DH2Key9MinimumCost = o.DH2Key9MinimumCost;
            DH2Key9Override = o.DH2Key9Override;
            // Age strings are copied by reference. Strings are immutable, so a later assignment to
            // an age on either object leaves the other object's value unchanged.
            DH2KeyAge1 = o.DH2KeyAge1;
            DH2KeyAge10 = o.DH2KeyAge10;
            DH2KeyAge11 = o.DH2KeyAge11;
            DH2KeyAge2 = o.DH2KeyAge2;
            DH2KeyAge3 = o.DH2KeyAge3;
            DH2KeyAge4 = o.DH2KeyAge4;
            DH2KeyAge5 = o.DH2KeyAge5;
            DH2KeyAge6 = o.DH2KeyAge6;
            DH2KeyAge7 = o.DH2KeyAge7;
            DH2KeyAge8 = o.DH2KeyAge8;
            DH2KeyAge9 = o.DH2KeyAge9;
            DH2KeyCompliant = o.DH2KeyCompliant;
            DH2KeyMinimumCost = o.DH2KeyMinimumCost;
            DH2KeyNonCompliantAttributes = o.DH2KeyNonCompliantAttributes;
            DH2KeyPoor1 = o.DH2KeyPoor1;
            DH2KeyPoor10 = o.DH2KeyPoor10;
            DH2KeyPoor11 = o.DH2KeyPoor11;
            DH2KeyPoor2 = o.DH2KeyPoor2;
            DH2KeyPoor3 = o.DH2KeyPoor3;
            DH2KeyPoor4 = o.DH2KeyPoor4;
            DH2KeyPoor5 = o.DH2KeyPoor5;
            DH2KeyPoor6 = o.DH2KeyPoor6;
            DH2KeyPoor7 = o.DH2KeyPoor7;
            DH2KeyPoor8 = o.DH2KeyPoor8;
            DH2KeyPoor9 = o.DH2KeyPoor9;
            DH2KeyTotalCost = o.DH2KeyTotalCost;
            DH2MinimumCost = o.DH2MinimumCost;
            DH2NonCompliantAttributes = o.DH2NonCompliantAttributes;
            DH2Other1 = o.DH2Other1;
            DH2Other1Cost = o.DH2Other1Cost;
            DH2Other1MinimumCost = o.DH2Other1MinimumCost;
            DH2Other1Override = o.DH2Other1Override;
            DH2Other2 = o.DH2Other2;
            DH2Other2Cost = o.DH2Other2Cost;
            DH2Other2MinimumCost = o.DH2Other2MinimumCost;
            DH2Other2Override = o.DH2Other2Override;
            DH2Other3 = o.DH2Other3;
            DH2Other3Cost = o.DH2Other3Cost;
            DH2Other3MinimumCost = o.DH2Other3MinimumCost;
            DH2Other3Override = o.DH2Other3Override;
            DH2OtherAge1 = o.DH2OtherAge1;
            DH2OtherAge2 = o.DH2OtherAge2;
            DH2OtherAge3 = o.DH2OtherAge3;
            DH2OtherCompliant = o.DH2OtherCompliant;
            DH2OtherMinimumCost = o.DH2OtherMinimumCost;
            DH2OtherNonCompliantAttributes = o.DH2OtherNonCompliantAttributes;
            DH2OtherPoor1 = o.DH2OtherPoor1;
            DH2OtherPoor2 = o.DH2OtherPoor2;
            DH2OtherPoor3 = o.DH2OtherPoor3;
            DH2OtherTotalCost = o.DH2OtherTotalCost;
            DH2TotalCost = o.DH2TotalCost;
            DH3_1 = o.DH3_1;
            DH3_1Cost = o.DH3_1Cost;
            DH3_1MinimumCost = o.DH3_1MinimumCost;
            DH3_1Override = o.DH3_1Override;
            DH3_2 = o.DH3_2;
            DH3_2Cost = o.DH3_2Cost;
            DH3_2MinimumCost = o.DH3_2MinimumCost;
            DH3_2Override = o.DH3_2Override;
            DH3_3 = o.DH3_3;
            DH3_3Cost = o.DH3_3Cost;
            DH3_3MinimumCost = o.DH3_3MinimumCost;
            DH3_3Override = o.DH3_3Override;
            DH3_4 = o.DH3_4;
            DH3_4Cost = o.DH3_4Cost;
            DH3_4MinimumCost = o.DH3_4MinimumCost;
            DH3_4Override = o.DH3_4Override;
            DH3_5 = o.DH3_5;
            DH3_5Cost = o.DH3_5Cost;
            DH3_5MinimumCost = o.DH3_5MinimumCost;
            DH3_5Override = o.DH3_5Override;
            DH3_6 = o.DH3_6;
            DH3_6Cost = o.DH3_6Cost;
            DH3_6MinimumCost = o.DH3_6MinimumCost;
            DH3_6Override = o.DH3_6Override;
            DH3Compliant = o.DH3Compliant;
            DH3MinimumCost = o.DH3MinimumCost;
            DH3NonCompliantAttributes = o.DH3NonCompliantAttributes;
            DH3TotalCost = o.DH3TotalCost;
            // The DH4 strings are copied with their compliance flags. A clone therefore returns
            // the same FieldNameSuffix values as its source, and throws in the same way if a
            // string is null.
            DH4_1 = o.DH4_1;
            DH4_1Compliant = o.DH4_1Compliant;
            DH4_1Cost = o.DH4_1Cost;
            DH4_1MinimumCost = o.DH4_1MinimumCost;
            DH4_1Override = o.DH4_1Override;
            DH4_2 = o.DH4_2;
            DH4_2Compliant = o.DH4_2Compliant;
            DH4_2Cost = o.DH4_2Cost;
            DH4_2MinimumCost = o.DH4_2MinimumCost;
            DH4_2Override = o.DH4_2Override;
            DH4_3 = o.DH4_3;
            DH4_3Compliant = o.DH4_3Compliant;
            DH4_3Cost = o.DH4_3Cost;
            DH4_3MinimumCost = o.DH4_3MinimumCost;
            DH4_3Override = o.DH4_3Override;
            DH4Compliant = o.DH4Compliant;
            DH4MinimumCost = o.DH4MinimumCost;
            DH4NonCompliantAttributes = o.DH4NonCompliantAttributes;
            DH4TotalCost = o.DH4TotalCost;
            // DHCode and PropertyCode are copied, so a clone has the same hash code as its source,
            // as Equals requires for objects it reports equal.
            DHCode = o.DHCode;
            DwellingType = o.DwellingType;
            MinimumCost = o.MinimumCost;
            PropertyCode = o.PropertyCode;
            TotalCost = o.TotalCost;
            TotalNonCompliantAttributes = o.TotalNonCompliantAttributes;
            TotalNonCompliantCategories = o.TotalNonCompliantCategories;
            Updated = o.Updated;
            // Nullable dates are copied whole, null included.
            SurveyDate = o.SurveyDate;
            RescheduleDate = o.RescheduleDate;

            // The completion flags, ArchiveDate and SurveyorName are copied after the main block,
            // with the same one-field-per-line assignments as above.
            DH1_1Completed = o.DH1_1Completed;
            DH1_2Completed = o.DH1_2Completed;
            DH1_3Completed = o.DH1_3Completed;
            DH1_4Completed = o.DH1_4Completed;
            DH1_5Completed = o.DH1_5Completed;
            DH1_6Completed = o.DH1_6Completed;
            DH1_7Completed = o.DH1_7Completed;
            DH1_8Completed = o.DH1_8Completed;
            DH1_9Completed = o.DH1_9Completed;
            DH2Key1Completed = o.DH2Key1Completed;
            DH2Key2Completed = o.DH2Key2Completed;
            DH2Key3Completed = o.DH2Key3Completed;
            DH2Key4Completed = o.DH2Key4Completed;
            DH2Key5Completed = o.DH2Key5Completed;
            DH2Key6Completed = o.DH2Key6Completed;
            DH2Key7Completed = o.DH2Key7Completed;
            DH2Key8Completed = o.DH2Key8Completed;
            DH2Key9Completed = o.DH2Key9Completed;
            DH2Key10Completed = o.DH2Key10Completed;
            DH2Key11Completed = o.DH2Key11Completed;
            DH2Other1Completed = o.DH2Other1Completed;
            DH2Other2Completed = o.DH2Other2Completed;
            DH2Other3Completed = o.DH2Other3Completed;
            DH3_1Completed = o.DH3_1Completed;
            DH3_2Completed = o.DH3_2Completed;
            DH3_3Completed = o.DH3_3Completed;
            DH3_4Completed = o.DH3_4Completed;
            DH3_5Completed = o.DH3_5Completed;
            DH3_6Completed = o.DH3_6Completed;
            DH4_1Completed = o.DH4_1Completed;
            DH4_2Completed = o.DH4_2Completed;
            DH4_3Completed = o.DH4_3Completed;
            ArchiveDate = o.ArchiveDate;
            SurveyorName = o.SurveyorName;
        }
        #endregion

        #region ICloneable Members

        /// <summary>
        /// Return a detached clone of this object
        /// </summary>
        public object Clone()
        {
            // Delegates to the copy constructor, so Clone and new DecentHomes(x) produce the same
            // result. The return type is object, as ICloneable requires, so callers cast it back
            // to DecentHomes.
            return new DecentHomes(this);
        }

        #endregion

        /// <summary>
        /// Compare the field values of this object with another DecentHomes object
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument is unequal. For a non-null argument of another type, the cast below
            // throws InvalidCastException, which the catch turns into false. Comparing with a
            // string or a boxed int therefore returns false instead of throwing.
            if (obj == null) return false;
            try
            {
                var o = (DecentHomes)obj;
                // Checks stop at the first differing field. String fields use the string equality
                // operator: content is compared ordinally and case-sensitively, and null differs
                // from an empty string.
                if (Comments != o.Comments) return false;
                if (Compliant != o.Compliant) return false;
                if (CompliantOverride != o.CompliantOverride) return false;
                if (CompliantOverrideReason != o.CompliantOverrideReason) return false;
                if (DH1_1 != o.DH1_1) return false;
                // Doubles are compared exactly. A cost built as 0.1 + 0.2 in one object and stored
                // as 0.3 in another counts as different, because the two doubles differ in their
                // last bits.
                if (DH1_1Cost != o.DH1_1Cost) return false;
                if (DH1_1MinimumCost != o.DH1_1MinimumCost) return false;
                if (DH1_1Override != o.DH1_1Override) return false;
                if (DH1_2 != o.DH1_2) return false;
                if (DH1_2Cost != o.DH1_2Cost) return false;
                if (DH1_2MinimumCost != o.DH1_2MinimumCost) return false;
                if (DH1_2Override != o.DH1_2Override) return false;
                if (DH1_3 != o.DH1_3) return false;
                if (DH1_3Cost != o.DH1_3Cost) return false;
                if (DH1_3MinimumCost != o.DH1_3MinimumCost) return false;
                if (DH1_3Override != o.DH1_3Override) return false;
                if (DH1_4 != o.DH1_4) return false;
                if (DH1_4Cost != o.DH1_4Cost) return false;
                if (DH1_4MinimumCost != o.DH1_4MinimumCost) return false;
                if (DH1_4Override != o.DH1_4Override) return false;
                if (DH1_5 != o.DH1_5) return false;
                if (DH1_5Cost != o.DH1_5Cost) return false;
                if (DH1_5MinimumCost != o.DH1_5MinimumCost) return false;
                if (DH1_5Override != o.DH1_5Override) return false;
                if (DH1_6 != o.DH1_6) return false;
                if (DH1_6Cost != o.DH1_6Cost) return false;
                if (DH1_6MinimumCost != o.DH1_6MinimumCost) return false;
                if (DH1_6Override != o.DH1_6Override) return false;
                if (DH1_7 != o.DH1_7) return false;
                if (DH1_7Cost != o.DH1_7Cost) return false;
                if (DH1_7MinimumCost != o.DH1_7MinimumCost) return false;
                if (DH1_7Override != o.DH1_7Override) return false;
                if (DH1_8 != o.DH1_8) return false;
                if (DH1_8Cost != o.DH1_8Cost) return false;
                if (DH1_8MinimumCost != o.DH1_8MinimumCost) return false;
                if (DH1_8Override != o.DH1_8Override) return false;
                if (DH1_9 != o.DH1_9) return false;
                if (DH1_9Cost != o.DH1_9Cost) return false;
                if (DH1_9MinimumCost != o.DH1_9MinimumCost) return false;
                if (DH1_9Override != o.DH1_9Override) return false;
                // Stored summary values are compared along with the items. Two objects with
                // identical item fields but different stored totals are therefore unequal.
                if (DH1Compliant != o.DH1Compliant) return false;
                if (DH1MinimumCost != o.DH1MinimumCost) return false;
                if (DH1NonCompliantAttributes != o.DH1NonCompliantAttributes) return false;
                if (DH1TotalCost != o.DH1TotalCost) return false;
                if (DH2Compliant != o.DH2Compliant) return false;
                if (DH2Key1 != o.DH2Key1) return false;
                if (DH2Key10 != o.DH2Key10) return false;
                if (DH2Key10Cost != o.DH2Key10Cost) return false;
                if (DH2Key10MinimumCost != o.DH2Key10MinimumCost) return false;
                if (DH2Key10Override != o.DH2Key10Override) return false;
                if (DH2Key11 != o.DH2Key11) return false;
                if (DH2Key11Cost != o.DH2Key11Cost) return false;
                if (DH2Key11MinimumCost != o.DH2Key11MinimumCost) return false;
                if (DH2Key11Override != o.DH2Key11Override) return false;
                if (DH2Key1Cost != o.DH2Key1Cost) return false;
                if (DH2Key1MinimumCost != o.DH2Key1MinimumCost) return false;
                if (DH2Key1Override != o.DH2Key1Override) return false;
                if (DH2Key2 != o.DH2Key2) return false;
                if (DH2Key2Cost != o.DH2Key2Cost) return false;
                if (DH2Key2MinimumCost != o.DH2Key2MinimumCost) return false;
                if (DH2Key2Override != o.DH2Key2Override) return false;
                if (DH2Key3 != o.DH2Key3) return false;
                if (DH2Key3Cost != o.DH2Key3Cost) return false;
                if (DH2Key3MinimumCost != o.DH2Key3MinimumCost) return false;
                if (DH2Key3Override != o.DH2Key3Override) return false;
                if (DH2Key4 != o.DH2Key4) return false;
                if (DH2Key4Cost != o.DH2Key4Cost) return false;
                if (DH2Key4MinimumCost != o.DH2Key4MinimumCost) return false;
                if (DH2Key4Override != o.DH2Key4Override) return false;
                if (DH2Key5 != o.DH2Key5) return false;
                if (DH2Key5Cost != o.DH2Key5Cost) return false;
                if (DH2Key5MinimumCost != o.DH2Key5MinimumCost) return false;
                if (DH2Key5Override != o.DH2Key5Override) return false;
                if (DH2Key6 != o.DH2Key6) return false;
                if (DH2Key6Cost != o.DH2Key6Cost) return false;
                if (DH2Key6MinimumCost != o.DH2Key6MinimumCost) return false;
                if (DH2Key6Override != o.DH2Key6Override) return false;
                if (DH2Key7 != o.DH2Key7) return false;
                if (DH2Key7Cost != o.DH2Key7Cost) return false;
                if (DH2Key7MinimumCost != o.DH2Key7MinimumCost) return false;
                if (DH2Key7Override != o.DH2Key7Override) return false;
                if (DH2Key8 != o.DH2Key8) return false;
                if (DH2Key8Cost != o.DH2Key8Cost) return false;
                if (DH2Key8MinimumCost != o.DH2Key8MinimumCost) return false;
                if (DH2Key8Override != o.DH2Key8Override) return false;
                if (DH2Key9 != o.DH2Key9) return false;
                if (DH2Key9Cost != o.DH2Key9Cost) return false;
                if (DH2Key9MinimumCost != o.DH2Key9MinimumCost) return false;
                if (DH2Key9Override != o.DH2Key9Override) return false;
                // Ages are compared as strings, so " 10" and "10" differ, as do null and "".
                if (DH2KeyAge1 != o.DH2KeyAge1) return false;
                if (DH2KeyAge10 != o.DH2KeyAge10) return false;
                if (DH2KeyAge11 != o.DH2KeyAge11) return false;
                if (DH2KeyAge2 != o.DH2KeyAge2) return false;
                if (DH2KeyAge3 != o.DH2KeyAge3) return false;
                if (DH2KeyAge4 != o.DH2KeyAge4) return false;
                if (DH2KeyAge5 != o.DH2KeyAge5) return false;
                if (DH2KeyAge6 != o.DH2KeyAge6) return false;
                if (DH2KeyAge7 != o.DH2KeyAge7) return false;
                if (DH2KeyAge8 != o.DH2KeyAge8) return false;
                if (DH2KeyAge9 != o.DH2KeyAge9) return false;
                if (DH2KeyCompliant != o.DH2KeyCompliant) return false;
                if (DH2KeyMinimumCost != o.DH2KeyMinimumCost) return false;
                if (DH2KeyPoor1 != o.DH2KeyPoor1) return false;
                if (DH2KeyPoor10 != o.DH2KeyPoor10) return false;
                if (DH2KeyPoor11 != o.DH2KeyPoor11) return false;
                if (DH2KeyPoor2 != o.DH2KeyPoor2) return false;
                if (DH2KeyPoor3 != o.DH2KeyPoor3) return false;
                if (DH2KeyPoor4 != o.DH2KeyPoor4) return false;
                if (DH2KeyPoor5 != o.DH2KeyPoor5) return false;
                if (DH2KeyPoor6 != o.DH2KeyPoor6) return false;
                if (DH2KeyPoor7 != o.DH2KeyPoor7) return false;
                if (DH2KeyPoor8 != o.DH2KeyPoor8) return false;
                if (DH2KeyPoor9 != o.DH2KeyPoor9) return false;
                if (DH2KeyTotalCost != o.DH2KeyTotalCost) return false;
                if (DH2MinimumCost != o.DH2MinimumCost) return false;
                if (DH2NonCompliantAttributes != o.DH2NonCompliantAttributes) return false;
                if (DH2Other1 != o.DH2Other1) return false;
                if (DH2Other1Cost != o.DH2Other1Cost) return false;
                if (DH2Other1MinimumCost != o.DH2Other1MinimumCost) return false;
                if (DH2Other1Override != o.DH2Other1Override) return false;
                if (DH2Other2 != o.DH2Other2) return false;
                if (DH2Other2Cost != o.DH2Other2Cost) return false;
                if (DH2Other2MinimumCost != o.DH2Other2MinimumCost) return false;
                if (DH2Other2Override != o.DH2Other2Override) return false;
                if (DH2Other3 != o.DH2Other3) return false;
                if (DH2Other3Cost != o.DH2Other3Cost) return false;
                if (DH2Other3MinimumCost != o.DH2Other3MinimumCost) return false;
                if (DH2Other3Override != o.DH2Other3Override) return false;
                if (DH2OtherAge1 != o.DH2OtherAge1) return false;
                if (DH2OtherAge2 != o.DH2OtherAge2) return false;
                if (DH2OtherAge3 != o.DH2OtherAge3) return false;
                if (DH2OtherCompliant != o.DH2OtherCompliant) return false;
                if (DH2OtherMinimumCost != o.DH2OtherMinimumCost) return false;
                if (DH2OtherPoor1 != o.DH2OtherPoor1) return false;
                if (DH2OtherPoor2 != o.DH2OtherPoor2) return false;
                if (DH2OtherPoor3 != o.DH2OtherPoor3) return false;
                if (DH2OtherTotalCost != o.DH2OtherTotalCost) return false;
                if (DH2TotalCost != o.DH2TotalCost) return false;
                if (DH3_1 != o.DH3_1) return false;
                if (DH3_1Cost != o.DH3_1Cost) return false;
                if (DH3_1MinimumCost != o.DH3_1MinimumCost) return false;
                if (DH3_1Override != o.DH3_1Override) return false;
                if (DH3_2 != o.DH3_2) return false;
                if (DH3_2Cost != o.DH3_2Cost) return false;
                if (DH3_2MinimumCost != o.DH3_2MinimumCost) return false;
                if (DH3_2Override != o.DH3_2Override) return false;
                if (DH3_3 != o.DH3_3) return false;
                if (DH3_3Cost != o.DH3_3Cost) return false;
                if (DH3_3MinimumCost != o.DH3_3MinimumCost) return false;
                if (DH3_3Override != o.DH3_3Override) return false;
                if (DH3_4 != o.DH3_4) return false;
                if (DH3_4Cost != o.DH3_4Cost) return false;
                if (DH3_4MinimumCost != o.DH3_4MinimumCost) return false;
                if (DH3_4Override != o.DH3_4Override) return false;
                if (DH3_5 != o.DH3_5) return false;
                if (DH3_5Cost != o.DH3_5Cost) return false;
                if (DH3_5MinimumCost != o.DH3_5MinimumCost) return false;
                if (DH3_5Override != o.DH3_5Override) return false;
                if (DH3_6 != o.DH3_6) return false;
                if (DH3_6Cost != o.DH3_6Cost) return false;
                if (DH3_6MinimumCost != o.DH3_6MinimumCost) return false;
                if (DH3_6Override != o.DH3_6Override) return false;
                if (DH3Compliant != o.DH3Compliant) return false;
                if (DH3MinimumCost != o.DH3MinimumCost) return false;
                if (DH3NonCompliantAttributes != o.DH3NonCompliantAttributes) return false;
                if (DH3TotalCost != o.DH3TotalCost) return false;
                // DH4 text and its separate compliance flag are compared as two independent
                // fields.
                if (DH4_1 != o.DH4_1) return false;
                if (DH4_1Compliant != o.DH4_1Compliant) return false;
                if (DH4_1Cost != o.DH4_1Cost) return false;
                if (DH4_1MinimumCost != o.DH4_1MinimumCost) return false;
                if (DH4_1Override != o.DH4_1Override) return false;
                if (DH4_2 != o.DH4_2) return false;
                if (DH4_2Compliant != o.DH4_2Compliant) return false;
                if (DH4_2Cost != o.DH4_2Cost) return false;
                if (DH4_2MinimumCost != o.DH4_2MinimumCost) return false;
                if (DH4_2Override != o.DH4_2Override) return false;
                if (DH4_3 != o.DH4_3) return false;
                if (DH4_3Compliant != o.DH4_3Compliant) return false;
                if (DH4_3Cost != o.DH4_3Cost) return false;
                if (DH4_3MinimumCost != o.DH4_3MinimumCost) return false;
                if (DH4_3Override != o.DH4_3Override) return false;
                if (DH4Compliant != o.DH4Compliant) return false;
                if (DH4MinimumCost != o.DH4MinimumCost) return false;
                if (DH4NonCompliantAttributes != o.DH4NonCompliantAttributes) return false;
                if (DH4TotalCost != o.DH4TotalCost) return false;
                // DHCode and PropertyCode are among the compared fields, so any two objects this
                // method reports equal also share a GetHashCode value.
                if (DHCode != o.DHCode) return false;
                if (DwellingType != o.DwellingType) return false;
                if (MinimumCost != o.MinimumCost) return false;
                if (PropertyCode != o.PropertyCode) return false;
                if (TotalCost != o.TotalCost) return false;
                if (TotalNonCompliantAttributes != o.TotalNonCompliantAttributes) return false;
                if (TotalNonCompliantCategories != o.TotalNonCompliantCategories) return false;
                if (Updated != o.Updated) return false;
                // Lifted nullable comparison: two nulls are equal, and null against a date is
                // unequal. Two dates compare by DateTime equality, which looks at ticks and not at
                // Kind.
                if (SurveyDate != o.SurveyDate) return false;
                if (RescheduleDate != o.RescheduleDate) return false;

                // Completion flags take part in equality, so marking one item completed makes an
                // object differ from its earlier clone.
                if (DH1_1Completed != o.DH1_1Completed) return false;
                if (DH1_2Completed != o.DH1_2Completed) return false;
                if (DH1_3Completed != o.DH1_3Completed) return false;
                if (DH1_4Completed != o.DH1_4Completed) return false;
                if (DH1_5Completed != o.DH1_5Completed) return false;
                if (DH1_6Completed != o.DH1_6Completed) return false;
                if (DH1_7Completed != o.DH1_7Completed) return false;
                if (DH1_8Completed != o.DH1_8Completed) return false;
                if (DH1_9Completed != o.DH1_9Completed) return false;
                if (DH2Key1Completed != o.DH2Key1Completed) return false;
                if (DH2Key2Completed != o.DH2Key2Completed) return false;
                if (DH2Key3Completed != o.DH2Key3Completed) return false;
                if (DH2Key4Completed != o.DH2Key4Completed) return false;
                if (DH2Key5Completed != o.DH2Key5Completed) return false;
                if (DH2Key6Completed != o.DH2Key6Completed) return false;
                if (DH2Key7Completed != o.DH2Key7Completed) return false;
                if (DH2Key8Completed != o.DH2Key8Completed) return false;
                if (DH2Key9Completed != o.DH2Key9Completed) return false;
                if (DH2Key10Completed != o.DH2Key10Completed) return false;
                if (DH2Key11Completed != o.DH2Key11Completed) return false;
                if (DH2Other1Completed != o.DH2Other1Completed) return false;
                if (DH2Other2Completed != o.DH2Other2Completed) return false;
                if (DH2Other3Completed != o.DH2Other3Completed) return false;
                if (DH3_1Completed != o.DH3_1Completed) return false;
                if (DH3_2Completed != o.DH3_2Completed) return false;
                if (DH3_3Completed != o.DH3_3Completed) return false;
                if (DH3_4Completed != o.DH3_4Completed) return false;
                if (DH3_5Completed != o.DH3_5Completed) return false;
                if (DH3_6Completed != o.DH3_6Completed) return false;
                if (DH4_1Completed != o.DH4_1Completed) return false;
                if (DH4_2Completed != o.DH4_2Completed) return false;
                if (DH4_3Completed != o.DH4_3Completed) return false;
                // Same lifted nullable rule as the survey dates.
                if (ArchiveDate != o.ArchiveDate) return false;

                // Reached only when none of the checks above found a difference.
                return true;
            }
            catch
            {
                // Catches the cast failure for non-DecentHomes arguments. The comparisons
                // themselves are on value types and strings and do not throw.
                return false;
            }
        }

        public override int GetHashCode()
        {
            // Multiplication binds tighter than ^, so this is (DHCode * 397) ^ PropertyCode. For
            // example, DHCode 2 and PropertyCode 5 give 794 ^ 5 = 799. The unchecked block lets
            // large products wrap instead of throwing when overflow checking is on: DHCode
            // 10,000,000 gives 3,970,000,000, which wraps to -324,967,296.
            return unchecked(DHCode * 397 ^ PropertyCode);
        }

        /// <summary>
        /// Maps an item name to its compliance flag, letting callers loop over items without naming
        /// fields. Thirty-two names are handled: DH1_1 to DH1_9, DH2Key1 to DH2Key11, DH2Other1 to
        /// DH2Other3, DH3_1 to DH3_6 and DH4_1 to DH4_3. Any other value reaches the default branch
        /// and throws. A new enum member therefore needs a case here and in each sibling switch.
        /// </summary>
        public bool GetItemCompliant(Lifespan.Core.Utilities.DecentHomesFieldName FieldName)
        {
            switch (FieldName)
            {
                // DH1 items return their bool field of the same name. The field itself is the
                // compliance flag.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        return DH1_1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        return DH1_2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        return DH1_3;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        return DH1_4;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        return DH1_5;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        return DH1_6;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        return DH1_7;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        return DH1_8;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        return DH1_9;
                    }
                // Key items map DH2KeyN to the DH2KeyN bool, where N runs from 1 to 11.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        return DH2Key1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        return DH2Key2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        return DH2Key3;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        return DH2Key4;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        return DH2Key5;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        return DH2Key6;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        return DH2Key7;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        return DH2Key8;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        return DH2Key9;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        return DH2Key10;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        return DH2Key11;
                    }
                // The Other flags are declared in the calculated region, but they are read here as
                // ordinary per-item values.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        return DH2Other1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        return DH2Other2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        return DH2Other3;
                    }
                // DH3 items follow the same same-name mapping as DH1.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        return DH3_1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        return DH3_2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        return DH3_3;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        return DH3_4;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        return DH3_5;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        return DH3_6;
                    }
                // DH4_1 holds text, so compliance comes from the separate DH4_1Compliant bool.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        return DH4_1Compliant;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        return DH4_2Compliant;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        return DH4_3Compliant;
                    }
                default:
                    {
                        // Throws the base Exception type, so a caller cannot single this failure
                        // out by catching a narrower exception type. The message contains the enum
                        // name, or the bare number for a value cast from an int that has no name.
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Writes one item's compliance flag, using the same thirty-two names as GetItemCompliant,
        /// so a Set followed by a Get with the same name returns the value written. Only that flag
        /// changes. DH1Compliant and the other category summaries, and the record-wide Compliant,
        /// keep their earlier values until the caller recomputes them.
        /// </summary>
        public void SetItemCompliant(Lifespan.Core.Utilities.DecentHomesFieldName FieldName, bool Compliant)
        {
            switch (FieldName)
            {
                // Each case assigns one field and breaks. Nothing falls through to a second item.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        DH1_1 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        DH1_2 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        DH1_3 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        DH1_4 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        DH1_5 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        DH1_6 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        DH1_7 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        DH1_8 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        DH1_9 = Compliant;
                        break;
                    }
                // Key items are written to the DH2KeyN bools, the same fields GetItemCompliant
                // reads.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        DH2Key1 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        DH2Key2 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        DH2Key3 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        DH2Key4 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        DH2Key5 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        DH2Key6 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        DH2Key7 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        DH2Key8 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        DH2Key9 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        DH2Key10 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        DH2Key11 = Compliant;
                        break;
                    }
                // Writes to the Other flags declared in the calculated region. The DH2Other
                // summary fields are left unchanged.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        DH2Other1 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        DH2Other2 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        DH2Other3 = Compliant;
                        break;
                    }
                // DH3 items use the same same-name mapping as DH1.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        DH3_1 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        DH3_2 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        DH3_3 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        DH3_4 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        DH3_5 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        DH3_6 = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        // For DH4, the value goes to DH4_1Compliant. The DH4_1 text and its
                        // FieldNameSuffix are untouched.
                        DH4_1Compliant = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        DH4_2Compliant = Compliant;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        DH4_3Compliant = Compliant;
                        break;
                    }
                default:
                    {
                        // An unknown name throws before any field is written, so a failed call
                        // leaves the object unchanged.
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Returns an item's cost-override flag, using the same thirty-two-name mapping as
        /// GetItemCompliant. The flag is only stored: no getter or setter here consults it.
        /// GetItemCost returns the Cost field whether the override is set or not, and unknown names
        /// throw.
        /// </summary>
        public bool GetItemCostOverride(Lifespan.Core.Utilities.DecentHomesFieldName FieldName)
        {
            switch (FieldName)
            {
                // Every category, DH4 included, follows the DHx_nOverride or DH2KeyNOverride
                // naming, so no case needs special handling.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        return DH1_1Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        return DH1_2Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        return DH1_3Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        return DH1_4Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        return DH1_5Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        return DH1_6Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        return DH1_7Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        return DH1_8Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        return DH1_9Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        return DH2Key1Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        return DH2Key2Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        return DH2Key3Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        return DH2Key4Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        return DH2Key5Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        return DH2Key6Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        return DH2Key7Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        return DH2Key8Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        return DH2Key9Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        return DH2Key10Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        return DH2Key11Override;
                    }
                // The Other override flags are declared among the calculated values but are
                // per-item, like the key ones.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        return DH2Other1Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        return DH2Other2Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        return DH2Other3Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        return DH3_1Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        return DH3_2Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        return DH3_3Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        return DH3_4Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        return DH3_5Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        return DH3_6Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        return DH4_1Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        return DH4_2Override;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        return DH4_3Override;
                    }
                default:
                    {
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Writes one override flag and nothing else. The item's Cost, MinimumCost and compliance
        /// stay as they were, and unmatched names throw before anything is written.
        /// </summary>
        public void SetItemCostOverride(Lifespan.Core.Utilities.DecentHomesFieldName FieldName, bool CostOverride)
        {
            switch (FieldName)
            {
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        // Each case stores the flag and breaks. There are no side effects on other
                        // fields.
                        DH1_1Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        DH1_2Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        DH1_3Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        DH1_4Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        DH1_5Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        DH1_6Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        DH1_7Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        DH1_8Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        DH1_9Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        DH2Key1Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        DH2Key2Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        DH2Key3Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        DH2Key4Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        DH2Key5Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        DH2Key6Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        DH2Key7Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        DH2Key8Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        DH2Key9Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        DH2Key10Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        DH2Key11Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        DH2Other1Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        DH2Other2Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        DH2Other3Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        DH3_1Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        DH3_2Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        DH3_3Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        DH3_4Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        DH3_5Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        DH3_6Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        DH4_1Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        DH4_2Override = CostOverride;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        DH4_3Override = CostOverride;
                        break;
                    }
                default:
                    {
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Returns the stored Cost for an item, 0.0 on a new object. Nothing falls back to
        /// MinimumCost, even when the item's override flag is set or its cost is zero. The
        /// thirty-two names match GetItemCompliant, and unknown names throw.
        /// </summary>
        public double GetItemCost(Lifespan.Core.Utilities.DecentHomesFieldName FieldName)
        {
            switch (FieldName)
            {
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                {
                    // DH1 costs map to the DHx_nCost fields of the same number.
                    return DH1_1Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                {
                    return DH1_2Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                {
                    return DH1_3Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                {
                    return DH1_4Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                {
                    return DH1_5Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                {
                    return DH1_6Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                {
                    return DH1_7Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                {
                    return DH1_8Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                {
                    return DH1_9Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                {
                    return DH2Key1Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                {
                    return DH2Key2Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                {
                    return DH2Key3Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                {
                    return DH2Key4Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                {
                    return DH2Key5Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                {
                    return DH2Key6Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                {
                    return DH2Key7Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                {
                    return DH2Key8Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                {
                    return DH2Key9Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                {
                    return DH2Key10Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                {
                    return DH2Key11Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                {
                    // Other-item costs come from fields declared in the calculated region.
                    return DH2Other1Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                {
                    return DH2Other2Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                {
                    return DH2Other3Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                {
                    return DH3_1Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                {
                    return DH3_2Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                {
                    return DH3_3Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                {
                    return DH3_4Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                {
                    return DH3_5Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                {
                    return DH3_6Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                {
                    // Unlike compliance, DH4 costs use the common naming, so the DH4_1 enum value
                    // maps straight to DH4_1Cost.
                    return DH4_1Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                {
                    return DH4_2Cost;
                }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                {
                    return DH4_3Cost;
                }
                default:
                {
                    throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                }
            }
        }

        /// <summary>
        /// Stores a cost exactly as given: negative numbers, NaN and infinity are not rejected. No
        /// total is updated. For example, setting DH1_3 to 250.0 on an object whose DH1TotalCost is
        /// 1000.0 leaves DH1TotalCost at 1000.0 until the caller recomputes it.
        /// </summary>
        public void SetItemCost(Lifespan.Core.Utilities.DecentHomesFieldName FieldName, double Cost)
        {
            switch (FieldName)
            {
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        // Each case overwrites the previous value and breaks. Nothing accumulates.
                        DH1_1Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        DH1_2Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        DH1_3Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        DH1_4Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        DH1_5Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        DH1_6Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        DH1_7Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        DH1_8Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        DH1_9Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        DH2Key1Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        DH2Key2Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        DH2Key3Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        DH2Key4Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        DH2Key5Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        DH2Key6Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        DH2Key7Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        DH2Key8Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        DH2Key9Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        DH2Key10Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        DH2Key11Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        DH2Other1Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        DH2Other2Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        DH2Other3Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        DH3_1Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        DH3_2Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        DH3_3Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        DH3_4Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        DH3_5Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        DH3_6Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        DH4_1Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        DH4_2Cost = Cost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        DH4_3Cost = Cost;
                        break;
                    }
                default:
                    {
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Unlike its siblings, this getter takes a column-name string rather than an enum value.
        /// The match is exact and case-sensitive: "DH1_1MinimumCost" returns DH1_1MinimumCost,
        /// while "dh1_1MinimumCost" or "DH1_1" fall to the default branch and throw. A null
        /// ColumnName matches no case, so it throws too, with nothing shown between the quotes in
        /// the message.
        /// </summary>
        public double GetItemMinimumCost(string ColumnName)
        {
            switch (ColumnName)
            {
                // Each string is the name of the field it returns. A caller holding an item name
                // appends "MinimumCost" to get the key, for example "DH3_4" gives
                // "DH3_4MinimumCost".
                case "DH1_1MinimumCost":
                    {
                        return DH1_1MinimumCost;
                    }
                case "DH1_2MinimumCost":
                    {
                        return DH1_2MinimumCost;
                    }
                case "DH1_3MinimumCost":
                    {
                        return DH1_3MinimumCost;
                    }
                case "DH1_4MinimumCost":
                    {
                        return DH1_4MinimumCost;
                    }
                case "DH1_5MinimumCost":
                    {
                        return DH1_5MinimumCost;
                    }
                case "DH1_6MinimumCost":
                    {
                        return DH1_6MinimumCost;
                    }
                case "DH1_7MinimumCost":
                    {
                        return DH1_7MinimumCost;
                    }
                case "DH1_8MinimumCost":
                    {
                        return DH1_8MinimumCost;
                    }
                case "DH1_9MinimumCost":
                    {
                        return DH1_9MinimumCost;
                    }
                case "DH2Key1MinimumCost":
                    {
                        return DH2Key1MinimumCost;
                    }
                case "DH2Key2MinimumCost":
                    {
                        return DH2Key2MinimumCost;
                    }
                case "DH2Key3MinimumCost":
                    {
                        return DH2Key3MinimumCost;
                    }
                case "DH2Key4MinimumCost":
                    {
                        return DH2Key4MinimumCost;
                    }
                case "DH2Key5MinimumCost":
                    {
                        return DH2Key5MinimumCost;
                    }
                case "DH2Key6MinimumCost":
                    {
                        return DH2Key6MinimumCost;
                    }
                case "DH2Key7MinimumCost":
                    {
                        return DH2Key7MinimumCost;
                    }
                case "DH2Key8MinimumCost":
                    {
                        return DH2Key8MinimumCost;
                    }
                case "DH2Key9MinimumCost":
                    {
                        return DH2Key9MinimumCost;
                    }
                // Two-digit key items keep the digits before the suffix, so the key is
                // "DH2Key10MinimumCost", not "DH2KeyMinimumCost10".
                case "DH2Key10MinimumCost":
                    {
                        return DH2Key10MinimumCost;
                    }
                case "DH2Key11MinimumCost":
                    {
                        return DH2Key11MinimumCost;
                    }
                // The Other items follow the same spelling pattern: "DH2Other1MinimumCost" to
                // "DH2Other3MinimumCost".
                case "DH2Other1MinimumCost":
                    {
                        return DH2Other1MinimumCost;
                    }
                case "DH2Other2MinimumCost":
                    {
                        return DH2Other2MinimumCost;
                    }
                case "DH2Other3MinimumCost":
                    {
                        return DH2Other3MinimumCost;
                    }
                case "DH3_1MinimumCost":
                    {
                        return DH3_1MinimumCost;
                    }
                case "DH3_2MinimumCost":
                    {
                        return DH3_2MinimumCost;
                    }
                case "DH3_3MinimumCost":
                    {
                        return DH3_3MinimumCost;
                    }
                case "DH3_4MinimumCost":
                    {
                        return DH3_4MinimumCost;
                    }
                case "DH3_5MinimumCost":
                    {
                        return DH3_5MinimumCost;
                    }
                case "DH3_6MinimumCost":
                    {
                        return DH3_6MinimumCost;
                    }
                // DH4 minimum costs use the common naming, so "DH4_1MinimumCost" returns
                // DH4_1MinimumCost.
                case "DH4_1MinimumCost":
                    {
                        return DH4_1MinimumCost;
                    }
                case "DH4_2MinimumCost":
                    {
                        return DH4_2MinimumCost;
                    }
                case "DH4_3MinimumCost":
                    {
                        return DH4_3MinimumCost;
                    }
                default:
                    {
                        // The message reports the column name rather than an enum value, which
                        // tells the two kinds of lookup failure apart.
                        throw new Exception("Decent Homes ColumnName '" + ColumnName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Setter counterpart of GetItemMinimumCost, but keyed by the enum value. To read back a
        /// value written for DH2Key4, pass "DH2Key4MinimumCost" to the getter. Like the other
        /// setters, it writes one field only, leaves every summary as it was, and throws for
        /// unmatched names before writing.
        /// </summary>
        public void SetItemMinimumCost(Lifespan.Core.Utilities.DecentHomesFieldName FieldName, double MinimumCost)
        {
            switch (FieldName)
            {
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_1:
                    {
                        // The value is stored as given. There is no check that it stays at or
                        // below the item's Cost.
                        DH1_1MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_2:
                    {
                        DH1_2MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_3:
                    {
                        DH1_3MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_4:
                    {
                        DH1_4MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_5:
                    {
                        DH1_5MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_6:
                    {
                        DH1_6MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_7:
                    {
                        DH1_7MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_8:
                    {
                        DH1_8MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH1_9:
                    {
                        DH1_9MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        DH2Key1MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        DH2Key2MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        DH2Key3MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        DH2Key4MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        DH2Key5MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        DH2Key6MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        DH2Key7MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        DH2Key8MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        DH2Key9MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        DH2Key10MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        DH2Key11MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        DH2Other1MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        DH2Other2MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        DH2Other3MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_1:
                    {
                        DH3_1MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_2:
                    {
                        DH3_2MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_3:
                    {
                        DH3_3MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_4:
                    {
                        DH3_4MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_5:
                    {
                        DH3_5MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH3_6:
                    {
                        DH3_6MinimumCost = MinimumCost;
                        break;
                    }
                // DH4 follows the common MinimumCost naming, so no special case is needed here.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_1:
                    {
                        DH4_1MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_2:
                    {
                        DH4_2MinimumCost = MinimumCost;
                        break;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH4_3:
                    {
                        DH4_3MinimumCost = MinimumCost;
                        break;
                    }
                default:
                    {
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Covers only the fourteen DH2 items. DH1, DH3 and DH4 names, and any other value, throw.
        /// Key items map DH2KeyN to DH2KeyAgeN, with the number moved after "Age", and other items
        /// map DH2OtherN to DH2OtherAgeN. A null age comes back as null.
        /// </summary>
        public string GetItemAge(Lifespan.Core.Utilities.DecentHomesFieldName FieldName)
        {
            switch (FieldName)
            {
                // Returns the string reference held in the field. Strings are immutable, so the
                // caller cannot change the stored age through it.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        return DH2KeyAge1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        return DH2KeyAge2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        return DH2KeyAge3;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        return DH2KeyAge4;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        return DH2KeyAge5;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        return DH2KeyAge6;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        return DH2KeyAge7;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        return DH2KeyAge8;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        return DH2KeyAge9;
                    }
                // The two-digit key items map to DH2KeyAge10 and DH2KeyAge11, whose fields are
                // declared between DH2KeyAge1 and DH2KeyAge2. Declaration order does not affect
                // the lookup.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        return DH2KeyAge10;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        return DH2KeyAge11;
                    }
                // Other items map to their own age fields, declared with the Other values in the
                // calculated region.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        return DH2OtherAge1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        return DH2OtherAge2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        return DH2OtherAge3;
                    }
                // Reached for the DH1, DH3 and DH4 names as well as for unknown values. Callers
                // that loop over all items must skip non-DH2 names or catch the exception.
                default:
                    {
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }

        /// <summary>
        /// Same fourteen-name coverage as GetItemAge, returning the poor-condition flag instead. A
        /// name not listed here throws rather than returning false, so a DH1, DH3 or DH4 item
        /// cannot be read as not-poor by default.
        /// </summary>
        public bool GetItemPoor(Lifespan.Core.Utilities.DecentHomesFieldName FieldName)
        {
            switch (FieldName)
            {
                // Key items map DH2KeyN to DH2KeyPoorN, with the number moved after "Poor", as in
                // the age lookup.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key1:
                    {
                        return DH2KeyPoor1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key2:
                    {
                        return DH2KeyPoor2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key3:
                    {
                        return DH2KeyPoor3;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key4:
                    {
                        return DH2KeyPoor4;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key5:
                    {
                        return DH2KeyPoor5;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key6:
                    {
                        return DH2KeyPoor6;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key7:
                    {
                        return DH2KeyPoor7;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key8:
                    {
                        return DH2KeyPoor8;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key9:
                    {
                        return DH2KeyPoor9;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key10:
                    {
                        return DH2KeyPoor10;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Key11:
                    {
                        return DH2KeyPoor11;
                    }
                // Other items map DH2OtherN to DH2OtherPoorN, the flags declared with the Other
                // values.
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other1:
                    {
                        return DH2OtherPoor1;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other2:
                    {
                        return DH2OtherPoor2;
                    }
                case Lifespan.Core.Utilities.DecentHomesFieldName.DH2Other3:
                    {
                        return DH2OtherPoor3;
                    }
                default:
                    {
                        // Same message format as the other enum-keyed accessors, with the name or
                        // number of the unmatched value.
                        throw new Exception("Decent Homes FieldName '" + FieldName + "' could not be matched");
                    }
            }
        }
    }
}
