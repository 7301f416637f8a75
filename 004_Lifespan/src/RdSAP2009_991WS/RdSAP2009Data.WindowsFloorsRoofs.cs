/*
 * Holds the window, door, floor and roof inputs of an RdSAP2009Data record as plain read/write
 * properties, each reading and writing one backing field. Every getter returns its field as
 * stored, and every setter overwrites it with no check, conversion or side effect, so other code
 * can fill and read the object in any order. Windows are spread across numbered families, floors
 * across five suffixed blocks and roofs across three. One window, floor or roof is assembled by
 * picking the same number or suffix in each family. Nothing here ties related members together, so
 * flags, values and evidence stay consistent only if callers write them together.
 */
namespace Lifespan.RdSAP2009_991WS {
    using System.Xml.Serialization;

    public partial class RdSAP2009Data {
        
        /// <summary>
        /// These fields hold window slots 9 to 12 of twelve numbered slots. The same number in each
        /// family (orientation, values-known flag, U-value, g-value, source, type, area, rooflight)
        /// describes the same window, so a window's data is read and written by index across all
        /// eight families. Renumbering or dropping a slot in one family without the others would
        /// attach values to the wrong window.
        /// </summary>
        
        /// <summary>
        /// Orientation is free text. Null and empty are both accepted with no check, and nothing
        /// here maps the text to a direction.
        /// </summary>
        
        
        
        /// <summary>
        /// Each DoubleGlazingValuesKnownN flag goes with DoubleGlazingUValueN, DoubleGlazingGValueN
        /// and DoubleGlazingSourceN of the same N. Being a bool, the flag defaults to false, so a
        /// window that is never filled in reads as "values not known".
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The U-values are plain doubles with no nullable wrapper, so an unset slot holds 0.0. A
        /// zero here cannot be told apart from an entered zero except through the matching
        /// DoubleGlazingValuesKnownN flag. Nothing stops a value being stored while that flag is
        /// false.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The g-values follow the same rules as the U-values: 0.0 when unset, and no range check
        /// on set. Negative or out-of-range numbers pass straight through to the serialized record.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The source is a free string. A null reference stays null, and under XmlSerializer's
        /// default handling a null string property writes no element, while the double and bool
        /// slots beside it are always written.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// Window type is kept as text, not an enum, so any spelling is accepted here. Agreement on
        /// valid codes rests entirely with whatever reads the record.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// Areas are doubles that default to 0.0. An unused window slot therefore reports an area
        /// of zero instead of being absent, so totals summed over all twelve slots are unaffected
        /// by empty slots. For example, areas 1.2 and 0.8 in slots 1 and 2, with the rest unset,
        /// sum to 2.0.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// A rooflight flag marks the window of the same index as a rooflight. It defaults to
        /// false, so every unset slot counts as an ordinary window.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        

        /// <remarks/>
        public string WindowOrientation9 {
            get {
                // Returns the stored reference unchanged, so the caller gets exactly the string
                // last assigned, including null or empty. .NET strings are immutable, so the
                // caller cannot alter the stored text through this reference.
                return this.windowOrientation9Field;
            }
            set {
                // Stores the value as given, with no trimming, case change or lookup. "N" and " n
                // " therefore stay different strings, and any later reader that compares
                // orientations must cope with both.
                this.windowOrientation9Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowOrientation10 {
            get {
                // Reads only this field, so slot 10's orientation says nothing about whether slot
                // 10 has an area, type or glazing values set.
                return this.windowOrientation10Field;
            }
            set {
                // Overwrites slot 10's orientation only. It does not clear or fill any other
                // member numbered 10, so a window is complete only once each family's slot 10 has
                // been written.
                this.windowOrientation10Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowOrientation11 {
            get {
                // A reference read is atomic in C#, so a reader on another thread sees either the
                // old or the new string, never a mix, though nothing orders this read against
                // writes to other slot-11 members.
                return this.windowOrientation11Field;
            }
            set {
                // Assigning null puts the slot back into the same state as one that was never set,
                // because nothing records whether the setter ever ran.
                this.windowOrientation11Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowOrientation12 {
            get {
                // Slot 12 is the highest orientation slot. A thirteenth window has no orientation
                // member here at all.
                return this.windowOrientation12Field;
            }
            set {
                // A repeated assignment simply replaces the earlier text. Last write wins, and
                // nothing keeps the previous value.
                this.windowOrientation12Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown1 {
            get {
                // Returns the flag alone. It does not consult DoubleGlazingUValue1 or
                // DoubleGlazingGValue1, so reading true while both hold 0.0 is possible.
                return this.doubleGlazingValuesKnown1Field;
            }
            set {
                // Setting this to false leaves DoubleGlazingUValue1, DoubleGlazingGValue1 and
                // DoubleGlazingSource1 as they were. Clearing a window's glazing data takes a
                // separate write to each of them.
                this.doubleGlazingValuesKnown1Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown2 {
            get {
                // Bool reads and writes are atomic in C#, so another thread sees either the old or
                // the new flag. No lock ties this flag to the matching U-value, so a reader can
                // still see a new flag with an old number.
                return this.doubleGlazingValuesKnown2Field;
            }
            set {
                // Writing true fills in no numbers. A fresh instance with only this call made
                // reports known values for slot 2 while DoubleGlazingUValue2 and
                // DoubleGlazingGValue2 are still 0.0.
                this.doubleGlazingValuesKnown2Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown3 {
            get {
                // The getter has no side effects, so it can be polled as often as needed, for
                // example when looping over slots 1 to 12 to count how many report known values.
                return this.doubleGlazingValuesKnown3Field;
            }
            set {
                // Setting the same value twice is harmless; the second write stores the same bool
                // and changes nothing else.
                this.doubleGlazingValuesKnown3Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown4 {
            get {
                // Slot 4's flag is independent of slot 4's window type and area, so a window with
                // no type or area can still report known glazing values.
                return this.doubleGlazingValuesKnown4Field;
            }
            set {
                // The setter stores the bool directly. There is no third state, so "not asked" and
                // "answered no" both end up as false.
                this.doubleGlazingValuesKnown4Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown5 {
            get {
                // Returns the flag for slot 5 only, and no member here summarises the twelve
                // flags.
                return this.doubleGlazingValuesKnown5Field;
            }
            set {
                // Overwrites only slot 5. Writing a flag for a slot never affects a neighbouring
                // slot, even when the slot number is off by one.
                this.doubleGlazingValuesKnown5Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown6 {
            get {
                // Reading the flag does not reset it, so it remains as last set until the setter
                // is called again.
                return this.doubleGlazingValuesKnown6Field;
            }
            set {
                // Stores the flag with no check against DoubleGlazingSource6, so a slot can claim
                // known values while its source is null.
                this.doubleGlazingValuesKnown6Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown7 {
            get {
                // The value returned is a copy of the bool, so changing the caller's variable
                // afterwards has no effect on this record.
                return this.doubleGlazingValuesKnown7Field;
            }
            set {
                // As with the other slots, this write is the only thing that changes slot 7's
                // flag; no other member's setter touches it.
                this.doubleGlazingValuesKnown7Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown8 {
            get {
                // Slot 8's flag, read in the same way as the other eleven.
                return this.doubleGlazingValuesKnown8Field;
            }
            set {
                // Overwrites slot 8's flag. A caller that copies one window slot into another must
                // copy this flag as well, or the destination keeps its old flag.
                this.doubleGlazingValuesKnown8Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown9 {
            get {
                // Slot 9 is the first index that also has an orientation member,
                // WindowOrientation9. The flag itself is read the same way as slots 1 to 8.
                return this.doubleGlazingValuesKnown9Field;
            }
            set {
                // Stores the flag for slot 9 with no dependence on WindowOrientation9 being set.
                this.doubleGlazingValuesKnown9Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown10 {
            get {
                // Returns slot 10's flag, one of twelve separate flags rather than an indexed
                // collection, so a loop must name each property explicitly or use reflection.
                return this.doubleGlazingValuesKnown10Field;
            }
            set {
                // Overwrites slot 10's flag only.
                this.doubleGlazingValuesKnown10Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown11 {
            get {
                // Returns slot 11's flag unchanged.
                return this.doubleGlazingValuesKnown11Field;
            }
            set {
                // Overwrites slot 11's flag, with no effect on DoubleGlazingUValue11.
                this.doubleGlazingValuesKnown11Field = value;
            }
        }
        
        /// <remarks/>
        public bool DoubleGlazingValuesKnown12 {
            get {
                // Slot 12 is the last flag. A loop that stops at 11 would miss it.
                return this.doubleGlazingValuesKnown12Field;
            }
            set {
                // Overwrites slot 12's flag only.
                this.doubleGlazingValuesKnown12Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue1 {
            get {
                // Returns the double as stored, with no rounding. A decimal such as 1.4 is held as
                // its nearest binary double, which prints as 1.4 but is not exact, so exact
                // equality tests against decimal literals can fail after arithmetic.
                return this.doubleGlazingUValue1Field;
            }
            set {
                // There is no check on the number. Zero, negative values, NaN and both infinities
                // are all stored. A stored NaN compares unequal to itself, so a test such as value
                // == value is false for it.
                this.doubleGlazingUValue1Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue2 {
            get {
                // C# does not promise that double reads and writes are atomic. Reading this while
                // another thread sets it could see a torn value unless callers synchronise access.
                return this.doubleGlazingUValue2Field;
            }
            set {
                // The assignment copies the double into the field, so later changes to the
                // caller's variable do not reach this slot.
                this.doubleGlazingUValue2Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue3 {
            get {
                // Returns slot 3's U-value with no unit conversion. The number is whatever the
                // caller supplied.
                return this.doubleGlazingUValue3Field;
            }
            set {
                // Overwrites slot 3's U-value and leaves DoubleGlazingValuesKnown3 untouched.
                // Setting a real value such as 2.0 does not turn the flag on.
                this.doubleGlazingUValue3Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue4 {
            get {
                // Reading gives 0.0 both for a slot never set and for one set to 0.0, so only the
                // flag separates the two cases.
                return this.doubleGlazingUValue4Field;
            }
            set {
                // Writing 0.0 back into a slot does not mark it unset. The flag, not the number,
                // records whether values are known.
                this.doubleGlazingUValue4Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue5 {
            get {
                // Returns slot 5's U-value as a copy of the stored double.
                return this.doubleGlazingUValue5Field;
            }
            set {
                // Overwrites slot 5's U-value. Very large or very small doubles are kept in full,
                // with no clamping to a plausible range.
                this.doubleGlazingUValue5Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue6 {
            get {
                // Slot 6's U-value, read with no side effects.
                return this.doubleGlazingUValue6Field;
            }
            set {
                // Overwrites slot 6's U-value only.
                this.doubleGlazingUValue6Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue7 {
            get {
                // Slot 7's U-value, returned unchanged.
                return this.doubleGlazingUValue7Field;
            }
            set {
                // Overwrites slot 7's U-value. As with every slot, the matching flag must be set
                // by a separate call.
                this.doubleGlazingUValue7Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue8 {
            get {
                // Slot 8's U-value, read directly from its field.
                return this.doubleGlazingUValue8Field;
            }
            set {
                // Overwrites slot 8's U-value. A caller swapping two windows must move this value
                // together with the other seven members of each slot.
                this.doubleGlazingUValue8Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue9 {
            get {
                // Slot 9's U-value, read directly from its field.
                return this.doubleGlazingUValue9Field;
            }
            set {
                // Overwrites slot 9's U-value only.
                this.doubleGlazingUValue9Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue10 {
            get {
                // Slot 10's U-value, read directly from its field.
                return this.doubleGlazingUValue10Field;
            }
            set {
                // Overwrites slot 10's U-value only.
                this.doubleGlazingUValue10Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue11 {
            get {
                // Slot 11's U-value, read directly from its field.
                return this.doubleGlazingUValue11Field;
            }
            set {
                // Overwrites slot 11's U-value only.
                this.doubleGlazingUValue11Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingUValue12 {
            get {
                // Slot 12's U-value, the last of the twelve.
                return this.doubleGlazingUValue12Field;
            }
            set {
                // Overwrites slot 12's U-value only.
                this.doubleGlazingUValue12Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue1 {
            get {
                // Returns the stored g-value with no conversion between fraction and percentage.
                // 0.63 and 63 are both returned as given, so readers must know which scale the
                // writer used.
                return this.doubleGlazingGValue1Field;
            }
            set {
                // Stores the g-value with no dependence on DoubleGlazingUValue1. A slot can hold a
                // g-value and no U-value, or the reverse.
                this.doubleGlazingGValue1Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue2 {
            get {
                // Slot 2's g-value. The C# rule that double access is not guaranteed atomic
                // applies here as for the U-values.
                return this.doubleGlazingGValue2Field;
            }
            set {
                // Overwrites slot 2's g-value. NaN and infinities are accepted as for every double
                // here.
                this.doubleGlazingGValue2Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue3 {
            get {
                // Slot 3's g-value, read directly from its field.
                return this.doubleGlazingGValue3Field;
            }
            set {
                // Overwrites slot 3's g-value only.
                this.doubleGlazingGValue3Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue4 {
            get {
                // Slot 4's g-value, read directly from its field.
                return this.doubleGlazingGValue4Field;
            }
            set {
                // Overwrites slot 4's g-value only.
                this.doubleGlazingGValue4Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue5 {
            get {
                // Slot 5's g-value, read directly from its field.
                return this.doubleGlazingGValue5Field;
            }
            set {
                // Overwrites slot 5's g-value only.
                this.doubleGlazingGValue5Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue6 {
            get {
                // Slot 6's g-value, read directly from its field.
                return this.doubleGlazingGValue6Field;
            }
            set {
                // Overwrites slot 6's g-value only.
                this.doubleGlazingGValue6Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue7 {
            get {
                // Slot 7's g-value, read directly from its field.
                return this.doubleGlazingGValue7Field;
            }
            set {
                // Overwrites slot 7's g-value only.
                this.doubleGlazingGValue7Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue8 {
            get {
                // Slot 8's g-value, read directly from its field.
                return this.doubleGlazingGValue8Field;
            }
            set {
                // Overwrites slot 8's g-value only.
                this.doubleGlazingGValue8Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue9 {
            get {
                // Slot 9's g-value, read directly from its field.
                return this.doubleGlazingGValue9Field;
            }
            set {
                // Overwrites slot 9's g-value only.
                this.doubleGlazingGValue9Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue10 {
            get {
                // Slot 10's g-value, read directly from its field.
                return this.doubleGlazingGValue10Field;
            }
            set {
                // Overwrites slot 10's g-value only.
                this.doubleGlazingGValue10Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue11 {
            get {
                // Slot 11's g-value, read directly from its field.
                return this.doubleGlazingGValue11Field;
            }
            set {
                // Overwrites slot 11's g-value only.
                this.doubleGlazingGValue11Field = value;
            }
        }
        
        /// <remarks/>
        public double DoubleGlazingGValue12 {
            get {
                // Slot 12's g-value, the last g-value slot.
                return this.doubleGlazingGValue12Field;
            }
            set {
                // Overwrites slot 12's g-value only.
                this.doubleGlazingGValue12Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource1 {
            get {
                // Returns null for a slot that was never set, so callers that call string methods
                // on the result must check for null first.
                return this.doubleGlazingSource1Field;
            }
            set {
                // Empty string and null remain distinct after this store. Code that treats "no
                // source" as either one must test for both.
                this.doubleGlazingSource1Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource2 {
            get {
                // Slot 2's source text, returned as the same reference that was stored.
                return this.doubleGlazingSource2Field;
            }
            set {
                // Overwrites slot 2's source text with no check against DoubleGlazingValuesKnown2.
                this.doubleGlazingSource2Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource3 {
            get {
                // Slot 3's source text, returned unchanged.
                return this.doubleGlazingSource3Field;
            }
            set {
                // Overwrites slot 3's source text only.
                this.doubleGlazingSource3Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource4 {
            get {
                // Slot 4's source text, returned unchanged.
                return this.doubleGlazingSource4Field;
            }
            set {
                // Overwrites slot 4's source text only.
                this.doubleGlazingSource4Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource5 {
            get {
                // Slot 5's source text, returned unchanged.
                return this.doubleGlazingSource5Field;
            }
            set {
                // Overwrites slot 5's source text only.
                this.doubleGlazingSource5Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource6 {
            get {
                // Slot 6's source text, returned unchanged.
                return this.doubleGlazingSource6Field;
            }
            set {
                // Overwrites slot 6's source text only.
                this.doubleGlazingSource6Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource7 {
            get {
                // Slot 7's source text, returned unchanged.
                return this.doubleGlazingSource7Field;
            }
            set {
                // Overwrites slot 7's source text only.
                this.doubleGlazingSource7Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource8 {
            get {
                // Slot 8's source text, returned unchanged.
                return this.doubleGlazingSource8Field;
            }
            set {
                // Overwrites slot 8's source text only.
                this.doubleGlazingSource8Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource9 {
            get {
                // Slot 9's source text, returned unchanged.
                return this.doubleGlazingSource9Field;
            }
            set {
                // Overwrites slot 9's source text only.
                this.doubleGlazingSource9Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource10 {
            get {
                // Slot 10's source text, returned unchanged.
                return this.doubleGlazingSource10Field;
            }
            set {
                // Overwrites slot 10's source text only.
                this.doubleGlazingSource10Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource11 {
            get {
                // Slot 11's source text, returned unchanged.
                return this.doubleGlazingSource11Field;
            }
            set {
                // Overwrites slot 11's source text only.
                this.doubleGlazingSource11Field = value;
            }
        }
        
        /// <remarks/>
        public string DoubleGlazingSource12 {
            get {
                // Slot 12's source text, the last of the twelve.
                return this.doubleGlazingSource12Field;
            }
            set {
                // Overwrites slot 12's source text only.
                this.doubleGlazingSource12Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType1 {
            get {
                // Returns the type text exactly as stored. Comparisons such as "a" versus "A"
                // depend entirely on how the caller compares strings, since nothing here
                // normalises case.
                return this.windowType1Field;
            }
            set {
                // Any string is accepted, including one that no reader recognises. The value is
                // not checked against a list of codes.
                this.windowType1Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType2 {
            get {
                // Slot 2's window type, returned unchanged.
                return this.windowType2Field;
            }
            set {
                // Overwrites slot 2's window type. Changing a type does not reset the slot's area,
                // U-value or rooflight flag.
                this.windowType2Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType3 {
            get {
                // Slot 3's window type, returned unchanged.
                return this.windowType3Field;
            }
            set {
                // Overwrites slot 3's window type only.
                this.windowType3Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType4 {
            get {
                // Slot 4's window type, returned unchanged.
                return this.windowType4Field;
            }
            set {
                // Overwrites slot 4's window type only.
                this.windowType4Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType5 {
            get {
                // Slot 5's window type, returned unchanged.
                return this.windowType5Field;
            }
            set {
                // Overwrites slot 5's window type only.
                this.windowType5Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType6 {
            get {
                // Slot 6's window type, returned unchanged.
                return this.windowType6Field;
            }
            set {
                // Overwrites slot 6's window type only.
                this.windowType6Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType7 {
            get {
                // Slot 7's window type, returned unchanged.
                return this.windowType7Field;
            }
            set {
                // Overwrites slot 7's window type only.
                this.windowType7Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType8 {
            get {
                // Slot 8's window type, returned unchanged.
                return this.windowType8Field;
            }
            set {
                // Overwrites slot 8's window type only.
                this.windowType8Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType9 {
            get {
                // Slot 9's window type, returned unchanged.
                return this.windowType9Field;
            }
            set {
                // Overwrites slot 9's window type only.
                this.windowType9Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType10 {
            get {
                // Slot 10's window type, returned unchanged.
                return this.windowType10Field;
            }
            set {
                // Overwrites slot 10's window type only.
                this.windowType10Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType11 {
            get {
                // Slot 11's window type, returned unchanged.
                return this.windowType11Field;
            }
            set {
                // Overwrites slot 11's window type only.
                this.windowType11Field = value;
            }
        }
        
        /// <remarks/>
        public string WindowType12 {
            get {
                // Slot 12's window type, the last of the twelve.
                return this.windowType12Field;
            }
            set {
                // Overwrites slot 12's window type only.
                this.windowType12Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea1 {
            get {
                // Returns the area with no unit conversion or rounding, as the double last
                // assigned.
                return this.windowArea1Field;
            }
            set {
                // A negative area is accepted and would lower any total taken across slots. For
                // example, 2.0 in one slot and -0.5 in another sum to 1.5.
                this.windowArea1Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea2 {
            get {
                // Slot 2's area, returned unchanged.
                return this.windowArea2Field;
            }
            set {
                // Overwrites slot 2's area. Setting a non-zero area does not set a window type or
                // orientation for the slot.
                this.windowArea2Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea3 {
            get {
                // Slot 3's area, returned unchanged.
                return this.windowArea3Field;
            }
            set {
                // Overwrites slot 3's area only.
                this.windowArea3Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea4 {
            get {
                // Slot 4's area, returned unchanged.
                return this.windowArea4Field;
            }
            set {
                // Overwrites slot 4's area only.
                this.windowArea4Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea5 {
            get {
                // Slot 5's area, returned unchanged.
                return this.windowArea5Field;
            }
            set {
                // Overwrites slot 5's area only.
                this.windowArea5Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea6 {
            get {
                // Slot 6's area, returned unchanged.
                return this.windowArea6Field;
            }
            set {
                // Overwrites slot 6's area only.
                this.windowArea6Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea7 {
            get {
                // Slot 7's area, returned unchanged.
                return this.windowArea7Field;
            }
            set {
                // Overwrites slot 7's area only.
                this.windowArea7Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea8 {
            get {
                // Slot 8's area, returned unchanged.
                return this.windowArea8Field;
            }
            set {
                // Overwrites slot 8's area only.
                this.windowArea8Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea9 {
            get {
                // Slot 9's area, returned unchanged.
                return this.windowArea9Field;
            }
            set {
                // Overwrites slot 9's area only.
                this.windowArea9Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea10 {
            get {
                // Slot 10's area, returned unchanged.
                return this.windowArea10Field;
            }
            set {
                // Overwrites slot 10's area only.
                this.windowArea10Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea11 {
            get {
                // Slot 11's area, returned unchanged.
                return this.windowArea11Field;
            }
            set {
                // Overwrites slot 11's area only.
                this.windowArea11Field = value;
            }
        }
        
        /// <remarks/>
        public double WindowArea12 {
            get {
                // Slot 12's area, the last area slot.
                return this.windowArea12Field;
            }
            set {
                // Overwrites slot 12's area only.
                this.windowArea12Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight1 {
            get {
                // Returns the rooflight flag alone, with no check that WindowArea1 is non-zero. A
                // rooflight with area 0.0 is a possible reading.
                return this.rooflight1Field;
            }
            set {
                // Marking slot 1 as a rooflight changes nothing else in the slot. A reader that
                // splits areas by this flag, with Rooflight1 true and WindowArea1 0.6, counts 0.6
                // as rooflight area.
                this.rooflight1Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight2 {
            get {
                // Slot 2's rooflight flag, returned unchanged.
                return this.rooflight2Field;
            }
            set {
                // Overwrites slot 2's rooflight flag only.
                this.rooflight2Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight3 {
            get {
                // Slot 3's rooflight flag, returned unchanged.
                return this.rooflight3Field;
            }
            set {
                // Overwrites slot 3's rooflight flag only.
                this.rooflight3Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight4 {
            get {
                // Slot 4's rooflight flag, returned unchanged.
                return this.rooflight4Field;
            }
            set {
                // Overwrites slot 4's rooflight flag only.
                this.rooflight4Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight5 {
            get {
                // Slot 5's rooflight flag, returned unchanged.
                return this.rooflight5Field;
            }
            set {
                // Overwrites slot 5's rooflight flag only.
                this.rooflight5Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight6 {
            get {
                // Slot 6's rooflight flag, returned unchanged.
                return this.rooflight6Field;
            }
            set {
                // Overwrites slot 6's rooflight flag only.
                this.rooflight6Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight7 {
            get {
                // Slot 7's rooflight flag, returned unchanged.
                return this.rooflight7Field;
            }
            set {
                // Overwrites slot 7's rooflight flag only.
                this.rooflight7Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight8 {
            get {
                // Slot 8's rooflight flag, returned unchanged.
                return this.rooflight8Field;
            }
            set {
                // Overwrites slot 8's rooflight flag only.
                this.rooflight8Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight9 {
            get {
                // Slot 9's rooflight flag, returned unchanged.
                return this.rooflight9Field;
            }
            set {
                // Overwrites slot 9's rooflight flag only.
                this.rooflight9Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight10 {
            get {
                // Slot 10's rooflight flag, returned unchanged.
                return this.rooflight10Field;
            }
            set {
                // Overwrites slot 10's rooflight flag only.
                this.rooflight10Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight11 {
            get {
                // Slot 11's rooflight flag, returned unchanged.
                return this.rooflight11Field;
            }
            set {
                // Overwrites slot 11's rooflight flag only.
                this.rooflight11Field = value;
            }
        }
        
        /// <remarks/>
        public bool Rooflight12 {
            get {
                // Slot 12's rooflight flag, the last of the twelve.
                return this.rooflight12Field;
            }
            set {
                // Overwrites slot 12's rooflight flag only.
                this.rooflight12Field = value;
            }
        }
        
        /// <summary>
        /// The percentage is a plain int with no clamping. Values below 0 or above 100 are stored
        /// and sent as given, and an unset record reports 0.
        /// </summary>
        
        /// <remarks/>
        public int PercentDraughtStripped {
            get {
                // Being an int, the value carries no fraction. A caller holding 37.5 percent must
                // round or truncate before assigning, and that choice happens outside this class.
                return this.percentDraughtStrippedField;
            }
            set {
                // Stores the number as given. For example, 150 is kept as 150 and -5 as -5;
                // nothing caps it at 100 or floors it at 0.
                this.percentDraughtStrippedField = value;
            }
        }
        
        /// <summary>
        /// The door count and the insulated-door count are independent ints. Nothing here keeps
        /// NoOfInsulatedDoors at or below NoOfDoors or either value non-negative. DoorsUValue is a
        /// single value for all doors, not one per door.
        /// </summary>
        
        
        
        /// <summary>
        /// The evidence text is free-form. A null value writes no element, unlike the numeric door
        /// fields, which always carry a value (0 when unset).
        /// </summary>
        
        /// <remarks/>
        public int NoOfDoors {
            get {
                // Returns the door count as stored. An int read is atomic in C#, so concurrent
                // readers see a whole value.
                return this.noOfDoorsField;
            }
            set {
                // Changing the door count does not adjust NoOfInsulatedDoors. Lowering NoOfDoors
                // from 3 to 1 leaves an earlier NoOfInsulatedDoors of 2 in place.
                this.noOfDoorsField = value;
            }
        }
        
        /// <remarks/>
        public int NoOfInsulatedDoors {
            get {
                // Returns the insulated-door count with no reference to NoOfDoors. A reader that
                // works out uninsulated doors as NoOfDoors minus this value gets 2 − 3 = −1 when
                // the counts are 2 and 3.
                return this.noOfInsulatedDoorsField;
            }
            set {
                // Stores the count as given, including negative numbers.
                this.noOfInsulatedDoorsField = value;
            }
        }
        
        /// <remarks/>
        public double DoorsUValue {
            get {
                // Returns the single shared door U-value. Doors cannot be given different U-values
                // through this class.
                return this.doorsUValueField;
            }
            set {
                // Stores the U-value with no check against NoOfDoors. A non-zero value is kept
                // even when the door count is 0.
                this.doorsUValueField = value;
            }
        }
        
        /// <remarks/>
        public string DoorsInsulationEvidence {
            get {
                // Returns the evidence text or null. Callers must test for null before using
                // string members on it.
                return this.doorsInsulationEvidenceField;
            }
            set {
                // Stores the evidence text as given, with no trimming and no link to
                // NoOfInsulatedDoors.
                this.doorsInsulationEvidenceField = value;
            }
        }
        
        /// <summary>
        /// This block describes the main dwelling's floors. The four Extension blocks that follow
        /// repeat the same fifteen members with a suffix (none, Extension, Extension2, Extension3,
        /// Extension4). A change to one block's shape normally needs the same change in all five to
        /// keep them aligned.
        /// </summary>
        
        
        
        /// <summary>
        /// When GroundFloorUValueKnown is false, GroundFloorUValue still holds a number (0.0 if
        /// never set) and is still a public read/write property. Readers should check the flag
        /// before trusting the value.
        /// </summary>
        
        
        
        /// <summary>
        /// Insulation thickness is stored as a string, not a number. Text such as a size band or a
        /// unit suffix is kept as entered, and no arithmetic can be done on it without parsing.
        /// </summary>
        
        
        /// <summary>
        /// The exposed floor level is an int defaulting to 0. A record that never sets it is
        /// indistinguishable from one that sets level 0.
        /// </summary>
        
        
        
        
        /// <summary>
        /// This flag pairs with ExposedFloorUValue just as the ground-floor flag pairs with
        /// GroundFloorUValue. The double is still emitted when the flag is false.
        /// </summary>
        
        
        
        /// <remarks/>
        public string GroundFloorType {
            get {
                // Returns the main floor type as free text. The same member with the Extension,
                // Extension2, Extension3 or Extension4 suffix belongs to the other floor blocks
                // and is read separately.
                return this.groundFloorTypeField;
            }
            set {
                // Changing the floor type does not reset any other ground-floor member, so an
                // earlier U-value or thickness stays in place under the new type.
                this.groundFloorTypeField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorConstruction {
            get {
                // Returns the construction text exactly as stored.
                return this.groundFloorConstructionField;
            }
            set {
                // Stores the construction text with no check against GroundFloorType.
                this.groundFloorConstructionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulation {
            get {
                // Returns the insulation description, which is a separate member from
                // GroundFloorInsulationThickness and GroundFloorInsulationEvidence.
                return this.groundFloorInsulationField;
            }
            set {
                // Overwrites the insulation description only. The thickness and evidence members
                // keep whatever they held.
                this.groundFloorInsulationField = value;
            }
        }
        
        /// <remarks/>
        public bool GroundFloorUValueKnown {
            get {
                // Returns the flag alone, without looking at GroundFloorUValue or
                // GroundFloorUValueEvidence.
                return this.groundFloorUValueKnownField;
            }
            set {
                // Setting the flag to true does not require evidence text.
                // GroundFloorUValueEvidence may stay null.
                this.groundFloorUValueKnownField = value;
            }
        }
        
        /// <remarks/>
        public double GroundFloorUValue {
            get {
                // Returns the stored number whatever the flag says, so a reader that skips the
                // flag treats the default 0.0 as a real U-value.
                return this.groundFloorUValueField;
            }
            set {
                // Accepts any double, including NaN or a negative number, and leaves
                // GroundFloorUValueKnown unchanged.
                this.groundFloorUValueField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorUValueEvidence {
            get {
                // Returns the U-value evidence text, or null when it has never been set.
                return this.groundFloorUValueEvidenceField;
            }
            set {
                // Stores the evidence text without checking that GroundFloorUValueKnown is true.
                this.groundFloorUValueEvidenceField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationThickness {
            get {
                // Returns the thickness text unparsed, so "100" and "100mm" both come back as
                // written.
                return this.groundFloorInsulationThicknessField;
            }
            set {
                // Stores the thickness text as given. Converting it to a number is left to
                // whatever code reads it.
                this.groundFloorInsulationThicknessField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationEvidence {
            get {
                // Returns the insulation evidence text, or null.
                return this.groundFloorInsulationEvidenceField;
            }
            set {
                // Overwrites the insulation evidence only.
                this.groundFloorInsulationEvidenceField = value;
            }
        }
        
        /// <remarks/>
        public int ExposedFloorLevel {
            get {
                // Returns the level as an int, with no range or meaning attached here.
                return this.exposedFloorLevelField;
            }
            set {
                // Any int is accepted, including negative levels.
                this.exposedFloorLevelField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorType {
            get {
                // Returns the exposed floor type text, independent of GroundFloorType.
                return this.exposedFloorTypeField;
            }
            set {
                // Stores the type text with no link to ExposedFloorLevel. A type can be set while
                // the level stays 0.
                this.exposedFloorTypeField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulation {
            get {
                // Returns the exposed floor insulation description as stored.
                return this.exposedFloorInsulationField;
            }
            set {
                // Overwrites the exposed floor insulation description only.
                this.exposedFloorInsulationField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationEvidence {
            get {
                // Returns the exposed floor insulation evidence, or null.
                return this.exposedFloorInsulationEvidenceField;
            }
            set {
                // Overwrites that evidence text only.
                this.exposedFloorInsulationEvidenceField = value;
            }
        }
        
        /// <remarks/>
        public bool ExposedFloorUValueKnown {
            get {
                // Returns the exposed floor U-value flag with no check on ExposedFloorUValue.
                return this.exposedFloorUValueKnownField;
            }
            set {
                // Stores the flag and leaves ExposedFloorUValue and its evidence untouched.
                this.exposedFloorUValueKnownField = value;
            }
        }
        
        /// <remarks/>
        public double ExposedFloorUValue {
            get {
                // Returns the exposed floor U-value as stored, whatever the flag says.
                return this.exposedFloorUValueField;
            }
            set {
                // Accepts any double, with the same lack of range checks as the ground-floor
                // U-value.
                this.exposedFloorUValueField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorUValueEvidence {
            get {
                // Returns the exposed floor U-value evidence text, or null.
                return this.exposedFloorUValueEvidenceField;
            }
            set {
                // Overwrites that evidence text only.
                this.exposedFloorUValueEvidenceField = value;
            }
        }
        
        /// <summary>
        /// This is the first extension's floor data, with the same members and the same default
        /// rules as the main block, distinguished only by the Extension suffix.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <remarks/>
        public string GroundFloorTypeExtension {
            get {
                // First extension's floor type. A reader assembling this extension must read each
                // member carrying the plain Extension suffix; the suffix without a digit is this
                // first block.
                return this.groundFloorTypeExtensionField;
            }
            set {
                // Stores the first extension's floor type, independent of the main block's
                // GroundFloorType.
                this.groundFloorTypeExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorConstructionExtension {
            get {
                return this.groundFloorConstructionExtensionField;
            }
            set {
                // Overwrites the first extension's construction text only.
                this.groundFloorConstructionExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationExtension {
            get {
                return this.groundFloorInsulationExtensionField;
            }
            set {
                this.groundFloorInsulationExtensionField = value;
            }
        }
        
        /// <remarks/>
        public bool GroundFloorUValueKnownExtension {
            get {
                // Returns the first extension's U-value flag, which pairs with
                // GroundFloorUValueExtension just as the main flag pairs with its value.
                return this.groundFloorUValueKnownExtensionField;
            }
            set {
                // Stores the flag without touching GroundFloorUValueExtension.
                this.groundFloorUValueKnownExtensionField = value;
            }
        }
        
        /// <remarks/>
        public double GroundFloorUValueExtension {
            get {
                // Returns the first extension's ground-floor U-value whether or not its flag is
                // true.
                return this.groundFloorUValueExtensionField;
            }
            set {
                // Accepts any double, as the main block's U-value does.
                this.groundFloorUValueExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorUValueEvidenceExtension {
            get {
                return this.groundFloorUValueEvidenceExtensionField;
            }
            set {
                this.groundFloorUValueEvidenceExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationThicknessExtension {
            get {
                // Returns the first extension's thickness as unparsed text.
                return this.groundFloorInsulationThicknessExtensionField;
            }
            set {
                this.groundFloorInsulationThicknessExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationEvidenceExtension {
            get {
                return this.groundFloorInsulationEvidenceExtensionField;
            }
            set {
                this.groundFloorInsulationEvidenceExtensionField = value;
            }
        }
        
        /// <remarks/>
        public int ExposedFloorLevelExtension {
            get {
                // Returns the first extension's exposed floor level, an int that is 0 unless set.
                return this.exposedFloorLevelExtensionField;
            }
            set {
                // Any int is accepted for the level, as in the main block.
                this.exposedFloorLevelExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorTypeExtension {
            get {
                return this.exposedFloorTypeExtensionField;
            }
            set {
                this.exposedFloorTypeExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationExtension {
            get {
                return this.exposedFloorInsulationExtensionField;
            }
            set {
                this.exposedFloorInsulationExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationEvidenceExtension {
            get {
                return this.exposedFloorInsulationEvidenceExtensionField;
            }
            set {
                this.exposedFloorInsulationEvidenceExtensionField = value;
            }
        }
        
        /// <remarks/>
        public bool ExposedFloorUValueKnownExtension {
            get {
                // Returns the first extension's exposed floor U-value flag alone.
                return this.exposedFloorUValueKnownExtensionField;
            }
            set {
                this.exposedFloorUValueKnownExtensionField = value;
            }
        }
        
        /// <remarks/>
        public double ExposedFloorUValueExtension {
            get {
                // Returns the first extension's exposed floor U-value regardless of its flag.
                return this.exposedFloorUValueExtensionField;
            }
            set {
                // Stores any double without a range check.
                this.exposedFloorUValueExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorUValueEvidenceExtension {
            get {
                return this.exposedFloorUValueEvidenceExtensionField;
            }
            set {
                this.exposedFloorUValueEvidenceExtensionField = value;
            }
        }
        
        /// <summary>
        /// This is the second extension's floor data, with the same member list and order as the
        /// first extension's block.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <remarks/>
        public string GroundFloorTypeExtension2 {
            get {
                // Second extension's floor type. Its members all end in Extension2 and are
                // independent of the main block and the first extension.
                return this.groundFloorTypeExtension2Field;
            }
            set {
                // Stores the second extension's floor type only.
                this.groundFloorTypeExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorConstructionExtension2 {
            get {
                return this.groundFloorConstructionExtension2Field;
            }
            set {
                this.groundFloorConstructionExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationExtension2 {
            get {
                return this.groundFloorInsulationExtension2Field;
            }
            set {
                this.groundFloorInsulationExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public bool GroundFloorUValueKnownExtension2 {
            get {
                // Returns the second extension's U-value flag alone.
                return this.groundFloorUValueKnownExtension2Field;
            }
            set {
                this.groundFloorUValueKnownExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public double GroundFloorUValueExtension2 {
            get {
                // Returns the second extension's ground-floor U-value whether or not its flag is
                // true.
                return this.groundFloorUValueExtension2Field;
            }
            set {
                // Accepts any double, with no range check.
                this.groundFloorUValueExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorUValueEvidenceExtension2 {
            get {
                return this.groundFloorUValueEvidenceExtension2Field;
            }
            set {
                this.groundFloorUValueEvidenceExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationThicknessExtension2 {
            get {
                // Returns the second extension's thickness as unparsed text.
                return this.groundFloorInsulationThicknessExtension2Field;
            }
            set {
                this.groundFloorInsulationThicknessExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationEvidenceExtension2 {
            get {
                return this.groundFloorInsulationEvidenceExtension2Field;
            }
            set {
                this.groundFloorInsulationEvidenceExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public int ExposedFloorLevelExtension2 {
            get {
                // Returns the second extension's exposed floor level, 0 unless set.
                return this.exposedFloorLevelExtension2Field;
            }
            set {
                this.exposedFloorLevelExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorTypeExtension2 {
            get {
                return this.exposedFloorTypeExtension2Field;
            }
            set {
                this.exposedFloorTypeExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationExtension2 {
            get {
                return this.exposedFloorInsulationExtension2Field;
            }
            set {
                this.exposedFloorInsulationExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationEvidenceExtension2 {
            get {
                return this.exposedFloorInsulationEvidenceExtension2Field;
            }
            set {
                this.exposedFloorInsulationEvidenceExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public bool ExposedFloorUValueKnownExtension2 {
            get {
                return this.exposedFloorUValueKnownExtension2Field;
            }
            set {
                this.exposedFloorUValueKnownExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public double ExposedFloorUValueExtension2 {
            get {
                // Returns the second extension's exposed floor U-value regardless of its flag.
                return this.exposedFloorUValueExtension2Field;
            }
            set {
                // Stores any double without a range check.
                this.exposedFloorUValueExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorUValueEvidenceExtension2 {
            get {
                return this.exposedFloorUValueEvidenceExtension2Field;
            }
            set {
                this.exposedFloorUValueEvidenceExtension2Field = value;
            }
        }
        
        /// <summary>
        /// This is the third extension's floor data, with the same member list and order as the
        /// blocks before it.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <remarks/>
        public string GroundFloorTypeExtension3 {
            get {
                // Third extension's floor type. Its members all end in Extension3.
                return this.groundFloorTypeExtension3Field;
            }
            set {
                // Stores the third extension's floor type only.
                this.groundFloorTypeExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorConstructionExtension3 {
            get {
                return this.groundFloorConstructionExtension3Field;
            }
            set {
                this.groundFloorConstructionExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationExtension3 {
            get {
                return this.groundFloorInsulationExtension3Field;
            }
            set {
                this.groundFloorInsulationExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public bool GroundFloorUValueKnownExtension3 {
            get {
                // Returns the third extension's U-value flag alone.
                return this.groundFloorUValueKnownExtension3Field;
            }
            set {
                this.groundFloorUValueKnownExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public double GroundFloorUValueExtension3 {
            get {
                // Returns the third extension's ground-floor U-value whether or not its flag is
                // true.
                return this.groundFloorUValueExtension3Field;
            }
            set {
                // Accepts any double, with no range check.
                this.groundFloorUValueExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorUValueEvidenceExtension3 {
            get {
                return this.groundFloorUValueEvidenceExtension3Field;
            }
            set {
                this.groundFloorUValueEvidenceExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationThicknessExtension3 {
            get {
                // Returns the third extension's thickness as unparsed text.
                return this.groundFloorInsulationThicknessExtension3Field;
            }
            set {
                this.groundFloorInsulationThicknessExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationEvidenceExtension3 {
            get {
                return this.groundFloorInsulationEvidenceExtension3Field;
            }
            set {
                this.groundFloorInsulationEvidenceExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public int ExposedFloorLevelExtension3 {
            get {
                // Returns the third extension's exposed floor level, 0 unless set.
                return this.exposedFloorLevelExtension3Field;
            }
            set {
                this.exposedFloorLevelExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorTypeExtension3 {
            get {
                return this.exposedFloorTypeExtension3Field;
            }
            set {
                this.exposedFloorTypeExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationExtension3 {
            get {
                return this.exposedFloorInsulationExtension3Field;
            }
            set {
                this.exposedFloorInsulationExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationEvidenceExtension3 {
            get {
                return this.exposedFloorInsulationEvidenceExtension3Field;
            }
            set {
                this.exposedFloorInsulationEvidenceExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public bool ExposedFloorUValueKnownExtension3 {
            get {
                return this.exposedFloorUValueKnownExtension3Field;
            }
            set {
                this.exposedFloorUValueKnownExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public double ExposedFloorUValueExtension3 {
            get {
                // Returns the third extension's exposed floor U-value regardless of its flag.
                return this.exposedFloorUValueExtension3Field;
            }
            set {
                // Stores any double without a range check.
                this.exposedFloorUValueExtension3Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorUValueEvidenceExtension3 {
            get {
                return this.exposedFloorUValueEvidenceExtension3Field;
            }
            set {
                this.exposedFloorUValueEvidenceExtension3Field = value;
            }
        }
        
        /// <summary>
        /// This is the fourth extension's floor data. XmlSerializer writes elements in the order
        /// the public properties are declared. In this block the insulation-evidence member comes
        /// before the insulation-thickness member, the reverse of the other four blocks, so the
        /// element order in this block's output follows that arrangement. Reordering these members
        /// changes the serialized element order.
        /// </summary>
        
        
        
        
        
        
        /// <summary>
        /// Keep this field and its property in their current relative position if the serialized
        /// order for this block must stay as it is.
        /// </summary>
        
        
        /// <summary>
        /// The fourth extension's exposed floor level defaults to 0, like every other floor level
        /// in this class.
        /// </summary>
        
        
        
        
        
        
        
        /// <remarks/>
        public string GroundFloorTypeExtension4 {
            get {
                // Fourth extension's floor type. Its members all end in Extension4, the highest
                // extension suffix among the floor blocks.
                return this.groundFloorTypeExtension4Field;
            }
            set {
                // Stores the fourth extension's floor type only.
                this.groundFloorTypeExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorConstructionExtension4 {
            get {
                return this.groundFloorConstructionExtension4Field;
            }
            set {
                this.groundFloorConstructionExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationExtension4 {
            get {
                return this.groundFloorInsulationExtension4Field;
            }
            set {
                this.groundFloorInsulationExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public bool GroundFloorUValueKnownExtension4 {
            get {
                // Returns the fourth extension's U-value flag alone.
                return this.groundFloorUValueKnownExtension4Field;
            }
            set {
                this.groundFloorUValueKnownExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public double GroundFloorUValueExtension4 {
            get {
                // Returns the fourth extension's ground-floor U-value whether or not its flag is
                // true.
                return this.groundFloorUValueExtension4Field;
            }
            set {
                // Accepts any double, with no range check.
                this.groundFloorUValueExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorUValueEvidenceExtension4 {
            get {
                return this.groundFloorUValueEvidenceExtension4Field;
            }
            set {
                this.groundFloorUValueEvidenceExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationEvidenceExtension4 {
            get {
                // Returns the fourth extension's insulation evidence text, or null.
                return this.groundFloorInsulationEvidenceExtension4Field;
            }
            set {
                this.groundFloorInsulationEvidenceExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string GroundFloorInsulationThicknessExtension4 {
            get {
                // Returns the fourth extension's thickness as unparsed text, like the other four
                // blocks.
                return this.groundFloorInsulationThicknessExtension4Field;
            }
            set {
                // Stores the thickness text as given. The order in which the two setters are
                // called has no effect on the stored values.
                this.groundFloorInsulationThicknessExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public int ExposedFloorLevelExtension4 {
            get {
                // Returns the fourth extension's exposed floor level.
                return this.exposedFloorLevelExtension4Field;
            }
            set {
                this.exposedFloorLevelExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorTypeExtension4 {
            get {
                return this.exposedFloorTypeExtension4Field;
            }
            set {
                this.exposedFloorTypeExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationExtension4 {
            get {
                return this.exposedFloorInsulationExtension4Field;
            }
            set {
                this.exposedFloorInsulationExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorInsulationEvidenceExtension4 {
            get {
                return this.exposedFloorInsulationEvidenceExtension4Field;
            }
            set {
                this.exposedFloorInsulationEvidenceExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public bool ExposedFloorUValueKnownExtension4 {
            get {
                return this.exposedFloorUValueKnownExtension4Field;
            }
            set {
                this.exposedFloorUValueKnownExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public double ExposedFloorUValueExtension4 {
            get {
                // Returns the fourth extension's exposed floor U-value regardless of its flag.
                return this.exposedFloorUValueExtension4Field;
            }
            set {
                // Stores any double without a range check.
                this.exposedFloorUValueExtension4Field = value;
            }
        }
        
        /// <remarks/>
        public string ExposedFloorUValueEvidenceExtension4 {
            get {
                // Returns the fourth extension's exposed floor U-value evidence, or null.
                return this.exposedFloorUValueEvidenceExtension4Field;
            }
            set {
                this.exposedFloorUValueEvidenceExtension4Field = value;
            }
        }
        
        /// <summary>
        /// This is the main dwelling's roof data. RoofAccessMain, RoofUValueKnownMain and
        /// RoofInsulationExtraMain are bools that default to false, and RoofUValueMain defaults to
        /// 0.0, so an untouched roof reads as "no access, U-value not known, no extra insulation".
        /// </summary>
        
        
        
        /// <summary>
        /// RoofUValueMain is meaningful only when this flag is true. Otherwise it still holds and
        /// sends a number (0.0 if never set).
        /// </summary>
        
        
        
        /// <summary>
        /// Roof insulation thickness is text, as with the floor thickness members, so values are
        /// neither parsed nor range-checked here.
        /// </summary>
        
        
        
        /// <remarks/>
        public string RoofConstructionMain {
            get {
                // Returns the main roof construction text as stored.
                return this.roofConstructionMainField;
            }
            set {
                // Changing the construction does not reset the other main-roof members, so earlier
                // access, insulation and U-value entries stay in place.
                this.roofConstructionMainField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofAccessMain {
            get {
                // Returns the access flag. As a bool it cannot tell "not recorded" apart from "no
                // access".
                return this.roofAccessMainField;
            }
            set {
                // Stores the access flag with no effect on RoofInsulationThicknessMain.
                this.roofAccessMainField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationTypeMain {
            get {
                // Returns the insulation type text, which is kept apart from the thickness and
                // evidence members.
                return this.roofInsulationTypeMainField;
            }
            set {
                // Overwrites the insulation type only.
                this.roofInsulationTypeMainField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofUValueKnownMain {
            get {
                return this.roofUValueKnownMainField;
            }
            set {
                // Stores the flag without checking that RoofUValueMain or RoofUValueEvidenceMain
                // is set.
                this.roofUValueKnownMainField = value;
            }
        }
        
        /// <remarks/>
        public double RoofUValueMain {
            get {
                // Returns the main roof U-value regardless of RoofUValueKnownMain.
                return this.roofUValueMainField;
            }
            set {
                // Accepts any double, including NaN or negative values.
                this.roofUValueMainField = value;
            }
        }
        
        /// <remarks/>
        public string RoofUValueEvidenceMain {
            get {
                // Returns the roof U-value evidence, or null.
                return this.roofUValueEvidenceMainField;
            }
            set {
                this.roofUValueEvidenceMainField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationThicknessMain {
            get {
                // Returns the thickness text unparsed.
                return this.roofInsulationThicknessMainField;
            }
            set {
                // Stores the thickness text with no check against RoofInsulationExtraMain.
                this.roofInsulationThicknessMainField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofInsulationExtraMain {
            get {
                // Returns the extra-insulation flag alone.
                return this.roofInsulationExtraMainField;
            }
            set {
                // Stores the flag only. It changes neither RoofInsulationThicknessMain nor
                // RoofInsulationEvidenceMain.
                this.roofInsulationExtraMainField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationEvidenceMain {
            get {
                // Returns the insulation evidence text, or null.
                return this.roofInsulationEvidenceMainField;
            }
            set {
                this.roofInsulationEvidenceMainField = value;
            }
        }
        
        /// <summary>
        /// This is the first extension's roof data, with the same nine members and defaults as the
        /// main roof block.
        /// </summary>
        
        
        
        
        
        
        
        
        
        /// <remarks/>
        public string RoofConstructionExtension {
            get {
                // First extension's roof construction. Its members end in Extension, matching the
                // first extension's floor block by suffix.
                return this.roofConstructionExtensionField;
            }
            set {
                // Stores the first extension's roof construction only.
                this.roofConstructionExtensionField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofAccessExtension {
            get {
                // Returns the first extension's access flag.
                return this.roofAccessExtensionField;
            }
            set {
                this.roofAccessExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationTypeExtension {
            get {
                return this.roofInsulationTypeExtensionField;
            }
            set {
                this.roofInsulationTypeExtensionField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofUValueKnownExtension {
            get {
                // Returns the first extension's roof U-value flag alone.
                return this.roofUValueKnownExtensionField;
            }
            set {
                this.roofUValueKnownExtensionField = value;
            }
        }
        
        /// <remarks/>
        public double RoofUValueExtension {
            get {
                // Returns the first extension's roof U-value regardless of its flag.
                return this.roofUValueExtensionField;
            }
            set {
                // Accepts any double, with no range check.
                this.roofUValueExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string RoofUValueEvidenceExtension {
            get {
                return this.roofUValueEvidenceExtensionField;
            }
            set {
                this.roofUValueEvidenceExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationThicknessExtension {
            get {
                // Returns the first extension's roof thickness as unparsed text.
                return this.roofInsulationThicknessExtensionField;
            }
            set {
                this.roofInsulationThicknessExtensionField = value;
            }
        }
        
        /// <remarks/>
        public bool RoofInsulationExtraExtension {
            get {
                // Returns the first extension's extra-insulation flag.
                return this.roofInsulationExtraExtensionField;
            }
            set {
                this.roofInsulationExtraExtensionField = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationEvidenceExtension {
            get {
                return this.roofInsulationEvidenceExtensionField;
            }
            set {
                this.roofInsulationEvidenceExtensionField = value;
            }
        }
        
        /// <summary>
        /// The second extension's roof is described here only by construction, access and
        /// insulation type. No U-value, thickness or evidence members exist for it in this class.
        /// </summary>
        
        
        
        /// <remarks/>
        public string RoofConstructionExtension2 {
            get {
                // Second extension's roof construction, one of the three members this roof block
                // has.
                return this.roofConstructionExtension2Field;
            }
            set {
                // Stores the construction text as given.
                this.roofConstructionExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public bool RoofAccessExtension2 {
            get {
                // Returns the second extension's access flag.
                return this.roofAccessExtension2Field;
            }
            set {
                // Stores the access flag only.
                this.roofAccessExtension2Field = value;
            }
        }
        
        /// <remarks/>
        public string RoofInsulationTypeExtension2 {
            get {
                // Returns the second extension's insulation type text.
                return this.roofInsulationTypeExtension2Field;
            }
            set {
                // Stores the insulation type text as given, with no check against the other two
                // members.
                this.roofInsulationTypeExtension2Field = value;
            }
        }
    }
}
