/*
 * Holds part of one RdSAP 2009 data record as public read/write properties: storey heights and
 * perimeters from the fourth storey up, four groups of extension dimensions, a conservatory, a
 * block of flats, a main heating set with a _2 copy, two flue gas heat recovery blocks, combined
 * heat and power, secondary and water heating, and the hot water cylinder. Each property is a
 * plain get/set pair over its own field, with no conversion, validation or link to any other
 * property. Values pass through exactly as callers or the deserializer set them. No call order is
 * required, and a later set overwrites an earlier one.
 */
namespace Lifespan.RdSAP2009_991WS
{
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;


    public partial class RdSAP2009Data
    {




























































































































































































        /// <summary>
        /// A double field cannot hold "no value", so any dimension left unset is sent as 0 and
        /// cannot be told apart from a real zero. This holds for every Area, Height and Perimeter
        /// property here.
        /// </summary>
        public double FourthFloorHeight
        {
            get
            {
                // Hands back the stored double unchanged, with no rounding or unit change, so a
                // height set to 2.45 reads back as 2.45. Nothing is computed from neighbouring
                // storeys, so this is only what a caller or the deserializer last put here.
                return this.fourthFloorHeightField;
            }
            set
            {
                // Stores the value with no check, so a negative height such as -2.45, NaN or
                // infinity is kept. XmlConvert renders the last two as "NaN" and "INF" if the
                // record is later serialized.
                this.fourthFloorHeightField = value;
            }
        }

        public double FourthFloorPerimeter
        {
            get
            {
                // XmlSerializer reads this getter when it builds a request, and it writes doubles
                // in culture-invariant form. A perimeter of 12.5 therefore goes out as "12.5",
                // even on a machine whose locale uses a decimal comma.
                return this.fourthFloorPerimeterField;
            }
            set
            {
                // Assigning here changes only this perimeter. The other dimensions of the same
                // storey keep their values, so a caller updating a storey has to set each one it
                // means to change.
                this.fourthFloorPerimeterField = value;
            }
        }

        public double FifthFloorArea
        {
            get
            {
                // Reading has no side effect, so this getter can be called any number of times and
                // in any order relative to the other dimension properties.
                return this.fifthFloorAreaField;
            }
            set
            {
                // On deserialization XmlSerializer calls this setter for a matching element it
                // reads. If the element is absent from the XML, the setter is not called and the
                // field keeps whatever it held before.
                this.fifthFloorAreaField = value;
            }
        }

        public double FifthFloorHeight
        {
            get
            {
                return this.fifthFloorHeightField;
            }
            set
            {
                // Both accessors have to stay public for XmlSerializer to carry this property. It
                // skips a plain property that has only a getter, so removing this setter would
                // drop the element from the XML it writes and leave the value unread on input.
                this.fifthFloorHeightField = value;
            }
        }

        public double FifthFloorPerimeter
        {
            get
            {
                return this.fifthFloorPerimeterField;
            }
            set
            {
                // The setter keeps the exact binary value it is given, so a later read compares
                // equal with ==. For example, 0.1 + 0.2 stored here reads back as
                // 0.30000000000000004, not 0.3.
                this.fifthFloorPerimeterField = value;
            }
        }

        public double SixthFloorArea
        {
            get
            {
                return this.sixthFloorAreaField;
            }
            set
            {
                // A storey's area is not tied to its perimeter or height. Setting an area of 50
                // while the perimeter stays 0 is stored as given, and nothing here derives one
                // figure from another.
                this.sixthFloorAreaField = value;
            }
        }

        public double SixthFloorHeight
        {
            get
            {
                // This getter reads only its own field. An unset sixth storey does not borrow any
                // value from the fifth or seventh.
                return this.sixthFloorHeightField;
            }
            set
            {
                this.sixthFloorHeightField = value;
            }
        }

        public double SixthFloorPerimeter
        {
            get
            {
                return this.sixthFloorPerimeterField;
            }
            set
            {
                // Writes straight to the field and raises no notification, so anything that caches
                // a figure derived from this perimeter is not told that it changed.
                this.sixthFloorPerimeterField = value;
            }
        }

        public double SeventhFloorArea
        {
            get
            {
                return this.seventhFloorAreaField;
            }
            set
            {
                // Takes a plain double with no unit attached. Units are whatever the caller uses,
                // and the class does no conversion, for example between metres and feet.
                this.seventhFloorAreaField = value;
            }
        }

        public double SeventhFloorHeight
        {
            get
            {
                return this.seventhFloorHeightField;
            }
            set
            {
                // Very large or very small values such as 1e-300 are accepted unchanged, and
                // XmlConvert writes that one in exponent form as "1E-300".
                this.seventhFloorHeightField = value;
            }
        }

        public double SeventhFloorPerimeter
        {
            get
            {
                return this.seventhFloorPerimeterField;
            }
            set
            {
                // With no explicit element order, XmlSerializer follows declaration order. Moving
                // this property below the extension properties would move its element after theirs
                // in the XML.
                this.seventhFloorPerimeterField = value;
            }
        }

        /// <summary>
        /// The extension dimensions repeat one pattern: Area, Height and Perimeter for each storey
        /// from ground to seventh, in four numbered groups. The unnumbered group is the first
        /// extension, and the groups named Extension2 to Extension4 follow it. Renaming or
        /// reordering any of these properties changes the element names or order that XmlSerializer
        /// writes.
        /// </summary>
        public double GroundFloorAreaExtension
        {
            get
            {
                // Returns the first extension's ground-storey area. This is storage separate from
                // any main-building area, so adding the two for a total floor area is left to the
                // caller.
                return this.groundFloorAreaExtensionField;
            }
            set
            {
                // Takes the value as given. A 0 written for an extension with no ground storey is
                // stored like any other number.
                this.groundFloorAreaExtensionField = value;
            }
        }

        public double GroundFloorHeightExtension
        {
            get
            {
                return this.groundFloorHeightExtensionField;
            }
            set
            {
                // An extension height is independent of the matching main-building height. Setting
                // 2.4 here leaves the main building's figure as it was.
                this.groundFloorHeightExtensionField = value;
            }
        }

        public double GroundFloorPerimeterExtension
        {
            get
            {
                return this.groundFloorPerimeterExtensionField;
            }
            set
            {
                // The perimeter is stored without reference to the area. An area of 20 with a
                // perimeter of 2 is accepted, even though no shape of area 20 has a perimeter
                // under about 15.85.
                this.groundFloorPerimeterExtensionField = value;
            }
        }

        public double FirstFloorAreaExtension
        {
            get
            {
                return this.firstFloorAreaExtensionField;
            }
            set
            {
                // Setting the first-storey extension area does not imply a ground-storey one. Each
                // storey slot in the group is filled or left on its own.
                this.firstFloorAreaExtensionField = value;
            }
        }

        public double FirstFloorHeightExtension
        {
            get
            {
                return this.firstFloorHeightExtensionField;
            }
            set
            {
                this.firstFloorHeightExtensionField = value;
            }
        }

        public double FirstFloorPerimeterExtension
        {
            get
            {
                return this.firstFloorPerimeterExtensionField;
            }
            set
            {
                // The getter and setter are symmetric. A value set by code reads back bit for bit,
                // and a value read from XML reads back as XmlConvert parsed it, so "12.50" in the
                // XML becomes 12.5.
                this.firstFloorPerimeterExtensionField = value;
            }
        }

        public double SecondFloorAreaExtension
        {
            get
            {
                return this.secondFloorAreaExtensionField;
            }
            set
            {
                this.secondFloorAreaExtensionField = value;
            }
        }

        public double SecondFloorHeightExtension
        {
            get
            {
                return this.secondFloorHeightExtensionField;
            }
            set
            {
                this.secondFloorHeightExtensionField = value;
            }
        }

        public double SecondFloorPerimeterExtension
        {
            get
            {
                return this.secondFloorPerimeterExtensionField;
            }
            set
            {
                this.secondFloorPerimeterExtensionField = value;
            }
        }

        public double ThirdFloorAreaExtension
        {
            get
            {
                return this.thirdFloorAreaExtensionField;
            }
            set
            {
                // Parsing on deserialization is culture-invariant, so an XML value of "3,5" is not
                // read as 3.5. XmlConvert rejects it, XmlSerializer fails the whole document with
                // an exception, and this setter is not reached.
                this.thirdFloorAreaExtensionField = value;
            }
        }

        public double ThirdFloorHeightExtension
        {
            get
            {
                return this.thirdFloorHeightExtensionField;
            }
            set
            {
                this.thirdFloorHeightExtensionField = value;
            }
        }

        public double ThirdFloorPerimeterExtension
        {
            get
            {
                return this.thirdFloorPerimeterExtensionField;
            }
            set
            {
                this.thirdFloorPerimeterExtensionField = value;
            }
        }

        public double FourthFloorAreaExtension
        {
            get
            {
                return this.fourthFloorAreaExtensionField;
            }
            set
            {
                // A fourth-storey extension value can be set while lower storeys of the same
                // extension hold nothing. Any rule that storeys must be contiguous lies outside
                // this class.
                this.fourthFloorAreaExtensionField = value;
            }
        }

        public double FourthFloorHeightExtension
        {
            get
            {
                return this.fourthFloorHeightExtensionField;
            }
            set
            {
                this.fourthFloorHeightExtensionField = value;
            }
        }

        public double FourthFloorPerimeterExtension
        {
            get
            {
                return this.fourthFloorPerimeterExtensionField;
            }
            set
            {
                this.fourthFloorPerimeterExtensionField = value;
            }
        }

        public double FifthFloorAreaExtension
        {
            get
            {
                return this.fifthFloorAreaExtensionField;
            }
            set
            {
                // The assignment is a single store with no locking, and there is no coordination
                // between setters. Values written from different threads are not grouped into a
                // consistent set for one extension.
                this.fifthFloorAreaExtensionField = value;
            }
        }

        public double FifthFloorHeightExtension
        {
            get
            {
                return this.fifthFloorHeightExtensionField;
            }
            set
            {
                this.fifthFloorHeightExtensionField = value;
            }
        }

        public double FifthFloorPerimeterExtension
        {
            get
            {
                return this.fifthFloorPerimeterExtensionField;
            }
            set
            {
                this.fifthFloorPerimeterExtensionField = value;
            }
        }

        public double SixthFloorAreaExtension
        {
            get
            {
                return this.sixthFloorAreaExtensionField;
            }
            set
            {
                // Changing the sixth storey of the first extension does not affect the sixth
                // storey of Extension2, Extension3 or Extension4. Each group has its own fields.
                this.sixthFloorAreaExtensionField = value;
            }
        }

        public double SixthFloorHeightExtension
        {
            get
            {
                return this.sixthFloorHeightExtensionField;
            }
            set
            {
                this.sixthFloorHeightExtensionField = value;
            }
        }

        public double SixthFloorPerimeterExtension
        {
            get
            {
                return this.sixthFloorPerimeterExtensionField;
            }
            set
            {
                this.sixthFloorPerimeterExtensionField = value;
            }
        }

        public double SeventhFloorAreaExtension
        {
            get
            {
                return this.seventhFloorAreaExtensionField;
            }
            set
            {
                // The area, height and perimeter for a storey can each be set on their own, so a
                // storey may hold, for example, an area of 8 with a height and perimeter never
                // given.
                this.seventhFloorAreaExtensionField = value;
            }
        }

        public double SeventhFloorHeightExtension
        {
            get
            {
                return this.seventhFloorHeightExtensionField;
            }
            set
            {
                this.seventhFloorHeightExtensionField = value;
            }
        }

        public double SeventhFloorPerimeterExtension
        {
            get
            {
                return this.seventhFloorPerimeterExtensionField;
            }
            set
            {
                // This is the last property of the first extension group. The Extension2 group
                // follows in the same ground-to-seventh, area-height-perimeter sequence.
                this.seventhFloorPerimeterExtensionField = value;
            }
        }

        /// <summary>
        /// This is the second extension group, with the same layout as the unnumbered one. A storey
        /// or extension that was never set is sent as zeros, not left out.
        /// </summary>
        public double GroundFloorAreaExtension2
        {
            get
            {
                return this.groundFloorAreaExtension2Field;
            }
            set
            {
                // Writes only the second extension's slot and leaves the unnumbered first group
                // alone. Copying one extension into another means setting each of its 24
                // properties: 8 storeys times area, height and perimeter.
                this.groundFloorAreaExtension2Field = value;
            }
        }

        public double GroundFloorHeightExtension2
        {
            get
            {
                return this.groundFloorHeightExtension2Field;
            }
            set
            {
                this.groundFloorHeightExtension2Field = value;
            }
        }

        public double GroundFloorPerimeterExtension2
        {
            get
            {
                return this.groundFloorPerimeterExtension2Field;
            }
            set
            {
                this.groundFloorPerimeterExtension2Field = value;
            }
        }

        public double FirstFloorAreaExtension2
        {
            get
            {
                return this.firstFloorAreaExtension2Field;
            }
            set
            {
                this.firstFloorAreaExtension2Field = value;
            }
        }

        public double FirstFloorHeightExtension2
        {
            get
            {
                return this.firstFloorHeightExtension2Field;
            }
            set
            {
                this.firstFloorHeightExtension2Field = value;
            }
        }

        public double FirstFloorPerimeterExtension2
        {
            get
            {
                return this.firstFloorPerimeterExtension2Field;
            }
            set
            {
                this.firstFloorPerimeterExtension2Field = value;
            }
        }

        public double SecondFloorAreaExtension2
        {
            get
            {
                return this.secondFloorAreaExtension2Field;
            }
            set
            {
                // The second extension's second-storey area is stored exactly as passed. A caller
                // that rounds to two decimals has to do so before calling, since 12.345 stays
                // 12.345 here.
                this.secondFloorAreaExtension2Field = value;
            }
        }

        public double SecondFloorHeightExtension2
        {
            get
            {
                return this.secondFloorHeightExtension2Field;
            }
            set
            {
                this.secondFloorHeightExtension2Field = value;
            }
        }

        public double SecondFloorPerimeterExtension2
        {
            get
            {
                return this.secondFloorPerimeterExtension2Field;
            }
            set
            {
                this.secondFloorPerimeterExtension2Field = value;
            }
        }

        public double ThirdFloorAreaExtension2
        {
            get
            {
                return this.thirdFloorAreaExtension2Field;
            }
            set
            {
                this.thirdFloorAreaExtension2Field = value;
            }
        }

        public double ThirdFloorHeightExtension2
        {
            get
            {
                return this.thirdFloorHeightExtension2Field;
            }
            set
            {
                this.thirdFloorHeightExtension2Field = value;
            }
        }

        public double ThirdFloorPerimeterExtension2
        {
            get
            {
                return this.thirdFloorPerimeterExtension2Field;
            }
            set
            {
                this.thirdFloorPerimeterExtension2Field = value;
            }
        }

        public double FourthFloorAreaExtension2
        {
            get
            {
                return this.fourthFloorAreaExtension2Field;
            }
            set
            {
                // Setting a value here for an extension that has no fourth storey is accepted.
                // Whether such a value makes sense is left to whatever consumes the record.
                this.fourthFloorAreaExtension2Field = value;
            }
        }

        public double FourthFloorHeightExtension2
        {
            get
            {
                return this.fourthFloorHeightExtension2Field;
            }
            set
            {
                this.fourthFloorHeightExtension2Field = value;
            }
        }

        public double FourthFloorPerimeterExtension2
        {
            get
            {
                return this.fourthFloorPerimeterExtension2Field;
            }
            set
            {
                this.fourthFloorPerimeterExtension2Field = value;
            }
        }

        public double FifthFloorAreaExtension2
        {
            get
            {
                return this.fifthFloorAreaExtension2Field;
            }
            set
            {
                this.fifthFloorAreaExtension2Field = value;
            }
        }

        public double FifthFloorHeightExtension2
        {
            get
            {
                return this.fifthFloorHeightExtension2Field;
            }
            set
            {
                this.fifthFloorHeightExtension2Field = value;
            }
        }

        public double FifthFloorPerimeterExtension2
        {
            get
            {
                return this.fifthFloorPerimeterExtension2Field;
            }
            set
            {
                this.fifthFloorPerimeterExtension2Field = value;
            }
        }

        public double SixthFloorAreaExtension2
        {
            get
            {
                return this.sixthFloorAreaExtension2Field;
            }
            set
            {
                // Like every setter in the group, this is a direct field write. Reading the
                // property straight after returns the same value with no delay or recalculation.
                this.sixthFloorAreaExtension2Field = value;
            }
        }

        public double SixthFloorHeightExtension2
        {
            get
            {
                return this.sixthFloorHeightExtension2Field;
            }
            set
            {
                this.sixthFloorHeightExtension2Field = value;
            }
        }

        public double SixthFloorPerimeterExtension2
        {
            get
            {
                return this.sixthFloorPerimeterExtension2Field;
            }
            set
            {
                this.sixthFloorPerimeterExtension2Field = value;
            }
        }

        public double SeventhFloorAreaExtension2
        {
            get
            {
                return this.seventhFloorAreaExtension2Field;
            }
            set
            {
                this.seventhFloorAreaExtension2Field = value;
            }
        }

        public double SeventhFloorHeightExtension2
        {
            get
            {
                return this.seventhFloorHeightExtension2Field;
            }
            set
            {
                this.seventhFloorHeightExtension2Field = value;
            }
        }

        public double SeventhFloorPerimeterExtension2
        {
            get
            {
                return this.seventhFloorPerimeterExtension2Field;
            }
            set
            {
                // This closes the Extension2 group. The next property starts the Extension3 group
                // at the ground storey again.
                this.seventhFloorPerimeterExtension2Field = value;
            }
        }

        /// <summary>
        /// This is the third extension group, laid out the same way as the others.
        /// </summary>
        public double GroundFloorAreaExtension3
        {
            get
            {
                return this.groundFloorAreaExtension3Field;
            }
            set
            {
                // Stores the third extension's ground-storey area independently of the first two
                // groups. Swapping two extensions means exchanging all 24 values between their
                // groups.
                this.groundFloorAreaExtension3Field = value;
            }
        }

        public double GroundFloorHeightExtension3
        {
            get
            {
                return this.groundFloorHeightExtension3Field;
            }
            set
            {
                this.groundFloorHeightExtension3Field = value;
            }
        }

        public double GroundFloorPerimeterExtension3
        {
            get
            {
                return this.groundFloorPerimeterExtension3Field;
            }
            set
            {
                this.groundFloorPerimeterExtension3Field = value;
            }
        }

        public double FirstFloorAreaExtension3
        {
            get
            {
                return this.firstFloorAreaExtension3Field;
            }
            set
            {
                this.firstFloorAreaExtension3Field = value;
            }
        }

        public double FirstFloorHeightExtension3
        {
            get
            {
                return this.firstFloorHeightExtension3Field;
            }
            set
            {
                this.firstFloorHeightExtension3Field = value;
            }
        }

        public double FirstFloorPerimeterExtension3
        {
            get
            {
                return this.firstFloorPerimeterExtension3Field;
            }
            set
            {
                this.firstFloorPerimeterExtension3Field = value;
            }
        }

        public double SecondFloorAreaExtension3
        {
            get
            {
                return this.secondFloorAreaExtension3Field;
            }
            set
            {
                // No value flows between groups. A second-storey area of 15 in Extension3 does not
                // change or fill the matching Extension2 or Extension4 property.
                this.secondFloorAreaExtension3Field = value;
            }
        }

        public double SecondFloorHeightExtension3
        {
            get
            {
                return this.secondFloorHeightExtension3Field;
            }
            set
            {
                this.secondFloorHeightExtension3Field = value;
            }
        }

        public double SecondFloorPerimeterExtension3
        {
            get
            {
                return this.secondFloorPerimeterExtension3Field;
            }
            set
            {
                this.secondFloorPerimeterExtension3Field = value;
            }
        }

        public double ThirdFloorAreaExtension3
        {
            get
            {
                return this.thirdFloorAreaExtension3Field;
            }
            set
            {
                this.thirdFloorAreaExtension3Field = value;
            }
        }

        public double ThirdFloorHeightExtension3
        {
            get
            {
                return this.thirdFloorHeightExtension3Field;
            }
            set
            {
                this.thirdFloorHeightExtension3Field = value;
            }
        }

        public double ThirdFloorPerimeterExtension3
        {
            get
            {
                return this.thirdFloorPerimeterExtension3Field;
            }
            set
            {
                this.thirdFloorPerimeterExtension3Field = value;
            }
        }

        public double FourthFloorAreaExtension3
        {
            get
            {
                return this.fourthFloorAreaExtension3Field;
            }
            set
            {
                // Accepts negative numbers such as -4. XmlConvert writes one as "-4" when the
                // record is serialized, and the class gives no sign that a dimension is out of
                // range.
                this.fourthFloorAreaExtension3Field = value;
            }
        }

        public double FourthFloorHeightExtension3
        {
            get
            {
                return this.fourthFloorHeightExtension3Field;
            }
            set
            {
                this.fourthFloorHeightExtension3Field = value;
            }
        }

        public double FourthFloorPerimeterExtension3
        {
            get
            {
                return this.fourthFloorPerimeterExtension3Field;
            }
            set
            {
                this.fourthFloorPerimeterExtension3Field = value;
            }
        }

        public double FifthFloorAreaExtension3
        {
            get
            {
                return this.fifthFloorAreaExtension3Field;
            }
            set
            {
                this.fifthFloorAreaExtension3Field = value;
            }
        }

        public double FifthFloorHeightExtension3
        {
            get
            {
                return this.fifthFloorHeightExtension3Field;
            }
            set
            {
                this.fifthFloorHeightExtension3Field = value;
            }
        }

        public double FifthFloorPerimeterExtension3
        {
            get
            {
                return this.fifthFloorPerimeterExtension3Field;
            }
            set
            {
                this.fifthFloorPerimeterExtension3Field = value;
            }
        }

        public double SixthFloorAreaExtension3
        {
            get
            {
                return this.sixthFloorAreaExtension3Field;
            }
            set
            {
                // This is the same direct store as the other setters. Repeating the same value
                // twice has no further effect beyond rewriting the field.
                this.sixthFloorAreaExtension3Field = value;
            }
        }

        public double SixthFloorHeightExtension3
        {
            get
            {
                return this.sixthFloorHeightExtension3Field;
            }
            set
            {
                this.sixthFloorHeightExtension3Field = value;
            }
        }

        public double SixthFloorPerimeterExtension3
        {
            get
            {
                return this.sixthFloorPerimeterExtension3Field;
            }
            set
            {
                this.sixthFloorPerimeterExtension3Field = value;
            }
        }

        public double SeventhFloorAreaExtension3
        {
            get
            {
                return this.seventhFloorAreaExtension3Field;
            }
            set
            {
                this.seventhFloorAreaExtension3Field = value;
            }
        }

        public double SeventhFloorHeightExtension3
        {
            get
            {
                return this.seventhFloorHeightExtension3Field;
            }
            set
            {
                this.seventhFloorHeightExtension3Field = value;
            }
        }

        public double SeventhFloorPerimeterExtension3
        {
            get
            {
                return this.seventhFloorPerimeterExtension3Field;
            }
            set
            {
                // This is the last property of Extension3. The following property starts the
                // Extension4 group.
                this.seventhFloorPerimeterExtension3Field = value;
            }
        }

        /// <summary>
        /// This is the fourth and last extension group. There is no property for a fifth extension.
        /// </summary>
        public double GroundFloorAreaExtension4
        {
            get
            {
                return this.groundFloorAreaExtension4Field;
            }
            set
            {
                // Stores the fourth extension's ground-storey area. Extension4 has the same 24
                // separate properties as the other groups.
                this.groundFloorAreaExtension4Field = value;
            }
        }

        public double GroundFloorHeightExtension4
        {
            get
            {
                return this.groundFloorHeightExtension4Field;
            }
            set
            {
                this.groundFloorHeightExtension4Field = value;
            }
        }

        public double GroundFloorPerimeterExtension4
        {
            get
            {
                return this.groundFloorPerimeterExtension4Field;
            }
            set
            {
                this.groundFloorPerimeterExtension4Field = value;
            }
        }

        public double FirstFloorAreaExtension4
        {
            get
            {
                return this.firstFloorAreaExtension4Field;
            }
            set
            {
                this.firstFloorAreaExtension4Field = value;
            }
        }

        public double FirstFloorHeightExtension4
        {
            get
            {
                return this.firstFloorHeightExtension4Field;
            }
            set
            {
                this.firstFloorHeightExtension4Field = value;
            }
        }

        public double FirstFloorPerimeterExtension4
        {
            get
            {
                return this.firstFloorPerimeterExtension4Field;
            }
            set
            {
                this.firstFloorPerimeterExtension4Field = value;
            }
        }

        public double SecondFloorAreaExtension4
        {
            get
            {
                return this.secondFloorAreaExtension4Field;
            }
            set
            {
                // An Extension4 value can be set even when Extension2 and Extension3 hold nothing.
                // Nothing here requires extensions to be filled in number order.
                this.secondFloorAreaExtension4Field = value;
            }
        }

        public double SecondFloorHeightExtension4
        {
            get
            {
                return this.secondFloorHeightExtension4Field;
            }
            set
            {
                this.secondFloorHeightExtension4Field = value;
            }
        }

        public double SecondFloorPerimeterExtension4
        {
            get
            {
                return this.secondFloorPerimeterExtension4Field;
            }
            set
            {
                this.secondFloorPerimeterExtension4Field = value;
            }
        }

        public double ThirdFloorAreaExtension4
        {
            get
            {
                return this.thirdFloorAreaExtension4Field;
            }
            set
            {
                this.thirdFloorAreaExtension4Field = value;
            }
        }

        public double ThirdFloorHeightExtension4
        {
            get
            {
                return this.thirdFloorHeightExtension4Field;
            }
            set
            {
                this.thirdFloorHeightExtension4Field = value;
            }
        }

        public double ThirdFloorPerimeterExtension4
        {
            get
            {
                return this.thirdFloorPerimeterExtension4Field;
            }
            set
            {
                this.thirdFloorPerimeterExtension4Field = value;
            }
        }

        public double FourthFloorAreaExtension4
        {
            get
            {
                return this.fourthFloorAreaExtension4Field;
            }
            set
            {
                // Infinity is accepted and kept, and XmlConvert writes positive infinity as "INF"
                // and reads "INF" back to the same value.
                this.fourthFloorAreaExtension4Field = value;
            }
        }

        public double FourthFloorHeightExtension4
        {
            get
            {
                return this.fourthFloorHeightExtension4Field;
            }
            set
            {
                this.fourthFloorHeightExtension4Field = value;
            }
        }

        public double FourthFloorPerimeterExtension4
        {
            get
            {
                return this.fourthFloorPerimeterExtension4Field;
            }
            set
            {
                this.fourthFloorPerimeterExtension4Field = value;
            }
        }

        public double FifthFloorAreaExtension4
        {
            get
            {
                return this.fifthFloorAreaExtension4Field;
            }
            set
            {
                this.fifthFloorAreaExtension4Field = value;
            }
        }

        public double FifthFloorHeightExtension4
        {
            get
            {
                return this.fifthFloorHeightExtension4Field;
            }
            set
            {
                this.fifthFloorHeightExtension4Field = value;
            }
        }

        public double FifthFloorPerimeterExtension4
        {
            get
            {
                return this.fifthFloorPerimeterExtension4Field;
            }
            set
            {
                this.fifthFloorPerimeterExtension4Field = value;
            }
        }

        public double SixthFloorAreaExtension4
        {
            get
            {
                return this.sixthFloorAreaExtension4Field;
            }
            set
            {
                // The setter neither trims nor caps the value. A sixth-storey extension area of
                // 1000000 is stored and read back unchanged.
                this.sixthFloorAreaExtension4Field = value;
            }
        }

        public double SixthFloorHeightExtension4
        {
            get
            {
                return this.sixthFloorHeightExtension4Field;
            }
            set
            {
                this.sixthFloorHeightExtension4Field = value;
            }
        }

        public double SixthFloorPerimeterExtension4
        {
            get
            {
                return this.sixthFloorPerimeterExtension4Field;
            }
            set
            {
                this.sixthFloorPerimeterExtension4Field = value;
            }
        }

        public double SeventhFloorAreaExtension4
        {
            get
            {
                return this.seventhFloorAreaExtension4Field;
            }
            set
            {
                this.seventhFloorAreaExtension4Field = value;
            }
        }

        public double SeventhFloorHeightExtension4
        {
            get
            {
                return this.seventhFloorHeightExtension4Field;
            }
            set
            {
                this.seventhFloorHeightExtension4Field = value;
            }
        }

        public double SeventhFloorPerimeterExtension4
        {
            get
            {
                return this.seventhFloorPerimeterExtension4Field;
            }
            set
            {
                // This closes the four extension groups, which make 4 times 24, or 96, separate
                // double values. Since they are separate named properties, a caller sets them one
                // by one.
                this.seventhFloorPerimeterExtension4Field = value;
            }
        }

        public double ConservatoryArea
        {
            get
            {
                // The area is a double while the conservatory height beside it is text. Code
                // filling both from one numeric source has to format the height as a string
                // itself.
                return this.conservatoryAreaField;
            }
            set
            {
                this.conservatoryAreaField = value;
            }
        }

        /// <summary>
        /// Unlike every other height here, this one is a string. It defaults to null, not 0, and
        /// its text is passed on unchanged.
        /// </summary>
        public string ConservatoryHeight
        {
            get
            {
                return this.conservatoryHeightField;
            }
            set
            {
                // An empty string is stored as the empty string and stays distinct from null. Code
                // that reads the height back has to treat the two as different cases.
                this.conservatoryHeightField = value;
            }
        }

        public double ConservatoryPerimeter
        {
            get
            {
                return this.conservatoryPerimeterField;
            }
            set
            {
                // The perimeter is stored alone. Nothing checks it against ConservatoryArea or
                // derives either one from the other.
                this.conservatoryPerimeterField = value;
            }
        }

        /// <summary>
        /// A bool defaults to false, so an unset value is sent the same as an explicit "not double
        /// glazed". This applies to every bool property in this class.
        /// </summary>
        public bool ConservatoryDoubleGlazed
        {
            get
            {
                return this.conservatoryDoubleGlazedField;
            }
            set
            {
                // XmlSerializer writes this bool as lower-case "true" or "false". On reading it
                // accepts those words or "1" and "0".
                this.conservatoryDoubleGlazedField = value;
            }
        }

        public string BlockCorridorType
        {
            get
            {
                return this.blockCorridorTypeField;
            }
            set
            {
                // The corridor type is free text, and no list of allowed values is checked here.
                // Any string, including one with stray spaces, is stored and sent.
                this.blockCorridorTypeField = value;
            }
        }

        public double BlockWallLength
        {
            get
            {
                return this.blockWallLengthField;
            }
            set
            {
                // The wall length is a plain double with no range check. 0, negative and
                // fractional values are all stored as given.
                this.blockWallLengthField = value;
            }
        }

        /// <summary>
        /// An int defaults to 0, so an unset floor level reads the same as level 0.
        /// </summary>
        public int BlockFloorLevel
        {
            get
            {
                return this.blockFloorLevelField;
            }
            set
            {
                // Any int is kept, so a lower level could be stored as -1 and written to XML as
                // "-1". The setter does not compare it with BlockNoOfStoreys.
                this.blockFloorLevelField = value;
            }
        }

        /// <summary>
        /// This is also an int defaulting to 0, so an unset storey count is sent as zero storeys.
        /// </summary>
        public int BlockNoOfStoreys
        {
            get
            {
                return this.blockNoOfStoreysField;
            }
            set
            {
                // No check ties this to BlockFloorLevel, so a floor level of 5 in a block of 3
                // storeys is stored as given.
                this.blockNoOfStoreysField = value;
            }
        }

        public string BlockFloorType
        {
            get
            {
                return this.blockFloorTypeField;
            }
            set
            {
                // The floor type is text stored unchanged. It is unrelated here to
                // BlockFloorLevel, and the two are set separately.
                this.blockFloorTypeField = value;
            }
        }

        /// <summary>
        /// The main heating system is described by four separate type strings plus the boiler,
        /// control, emitter, flue and meter fields. They are independent strings, and this class
        /// does no check that they agree.
        /// </summary>
        public string PrimaryHeatingType1
        {
            get
            {
                return this.primaryHeatingType1Field;
            }
            set
            {
                // Stores the reference as given. .NET strings are immutable, so the caller cannot
                // alter the stored text afterwards through its own reference.
                this.primaryHeatingType1Field = value;
            }
        }

        public string PrimaryHeatingType2
        {
            get
            {
                return this.primaryHeatingType2Field;
            }
            set
            {
                // Setting this second type string leaves PrimaryHeatingType1 unchanged. The four
                // type strings are filled one by one.
                this.primaryHeatingType2Field = value;
            }
        }

        /// <summary>
        /// The boiler fields are plain strings. None of them is validated or cross-checked against
        /// PrimaryHeatingType1 to PrimaryHeatingType4.
        /// </summary>
        public string BoilerSelect
        {
            get
            {
                return this.boilerSelectField;
            }
            set
            {
                // The boiler selection is stored as plain text. It does not fill
                // BoilerManufacturer, BoilerModel or BoilerVersion from it.
                this.boilerSelectField = value;
            }
        }

        public string BoilerManufacturer
        {
            get
            {
                return this.boilerManufacturerField;
            }
            set
            {
                // Manufacturer text is kept exactly, including case, so "Acme" and "ACME" are
                // stored and sent as different values.
                this.boilerManufacturerField = value;
            }
        }

        public string BoilerModel
        {
            get
            {
                return this.boilerModelField;
            }
            set
            {
                // The model string is stored independently of the manufacturer. A model can be set
                // with no manufacturer, and the other way round.
                this.boilerModelField = value;
            }
        }

        public string BoilerVersion
        {
            get
            {
                return this.boilerVersionField;
            }
            set
            {
                // The version is text, not a number, so "1.0" and "1.00" stay distinct values
                // here.
                this.boilerVersionField = value;
            }
        }

        public string PrimaryHeatingType3
        {
            get
            {
                return this.primaryHeatingType3Field;
            }
            set
            {
                // A third type string can be set while the first two are null. Nothing here
                // requires them to be filled in order.
                this.primaryHeatingType3Field = value;
            }
        }

        public string PrimaryHeatingType4
        {
            get
            {
                return this.primaryHeatingType4Field;
            }
            set
            {
                // This is the last of the four type strings for the main system. The _2 set below
                // repeats them for the second system.
                this.primaryHeatingType4Field = value;
            }
        }

        public string PrimaryHeatingControlType
        {
            get
            {
                return this.primaryHeatingControlTypeField;
            }
            set
            {
                // The control type is stored unchanged. It is not checked against the emitter type
                // or any other heating property.
                this.primaryHeatingControlTypeField = value;
            }
        }

        public string PrimaryHeatingEmitterType
        {
            get
            {
                return this.primaryHeatingEmitterTypeField;
            }
            set
            {
                // The emitter type is plain text stored as given, and reading it back returns the
                // same reference.
                this.primaryHeatingEmitterTypeField = value;
            }
        }

        public string MeterType
        {
            get
            {
                return this.meterTypeField;
            }
            set
            {
                // The meter type sits among the main heating fields but is a single property. The
                // _2 set below has no meter type of its own.
                this.meterTypeField = value;
            }
        }

        public string FlueType
        {
            get
            {
                return this.flueTypeField;
            }
            set
            {
                // The flue type text is stored unchanged. It does not set or clear
                // FanAssistedPresent.
                this.flueTypeField = value;
            }
        }

        public bool FanAssistedPresent
        {
            get
            {
                return this.fanAssistedPresentField;
            }
            set
            {
                // The fan flag is independent of FlueType, so true can be stored whatever flue
                // type is set.
                this.fanAssistedPresentField = value;
            }
        }

        public bool MainsGasAvailable
        {
            get
            {
                return this.mainsGasAvailableField;
            }
            set
            {
                // Gas availability is one flag for the whole record. It is not checked against the
                // fuel implied by any heating type string.
                this.mainsGasAvailableField = value;
            }
        }

        /// <summary>
        /// The first flue gas heat recovery block belongs with the main heating fields above it.
        /// FGHRSPresent1 is a separate flag, so the code, manufacturer and PV fields are still
        /// serialized when it is false.
        /// </summary>
        public bool FGHRSPresent1
        {
            get
            {
                return this.fGHRSPresent1Field;
            }
            set
            {
                // Clearing this flag does not clear the code, manufacturer, model, version or PV
                // fields of the first block, which keep whatever they last held.
                this.fGHRSPresent1Field = value;
            }
        }

        /// <summary>
        /// The code is a long, not a string, so it defaults to 0 when unset.
        /// </summary>
        public long FGHRSCode1
        {
            get
            {
                return this.fGHRSCode1Field;
            }
            set
            {
                // Any long is stored, including a negative one. XmlConvert writes it as plain
                // decimal digits, so 123456789012 goes out as "123456789012".
                this.fGHRSCode1Field = value;
            }
        }

        public string FGHRSManufacturer1
        {
            get
            {
                return this.fGHRSManufacturer1Field;
            }
            set
            {
                // The manufacturer text is stored unchanged, with no link to FGHRSCode1, so a code
                // and a name that disagree are both kept.
                this.fGHRSManufacturer1Field = value;
            }
        }

        public string FGHRSModel1
        {
            get
            {
                return this.fGHRSModel1Field;
            }
            set
            {
                // The model is kept as given and not checked against the manufacturer or code.
                this.fGHRSModel1Field = value;
            }
        }

        public string FGHRSVersion1
        {
            get
            {
                return this.fGHRSVersion1Field;
            }
            set
            {
                // The version is text, so leading zeros such as "01" are preserved exactly.
                this.fGHRSVersion1Field = value;
            }
        }

        public bool FGHRSCloseCoupledStore1
        {
            get
            {
                return this.fGHRSCloseCoupledStore1Field;
            }
            set
            {
                // The close-coupled store flag is stored on its own. It is not cleared when
                // FGHRSPresent1 is false.
                this.fGHRSCloseCoupledStore1Field = value;
            }
        }

        public bool FGHRSPVPresent1
        {
            get
            {
                return this.fGHRSPVPresent1Field;
            }
            set
            {
                // The PV flag does not clear the power, angle, orientation or shading values when
                // set to false.
                this.fGHRSPVPresent1Field = value;
            }
        }

        /// <summary>
        /// The power is a double defaulting to 0. Angle, orientation and shading, just below, are
        /// strings that default to null.
        /// </summary>
        public double FGHRSPVPower1
        {
            get
            {
                return this.fGHRSPVPower1Field;
            }
            set
            {
                // Nothing here clears the power when FGHRSPVPresent1 is false, so a power of 1.5
                // stays and is sent alongside a false flag.
                this.fGHRSPVPower1Field = value;
            }
        }

        public string FGHRSPVAngle1
        {
            get
            {
                return this.fGHRSPVAngle1Field;
            }
            set
            {
                // The angle is text, so "30" and "30.0" are stored as different values. No numeric
                // parse or range check happens here.
                this.fGHRSPVAngle1Field = value;
            }
        }

        public string FGHRSPVOrientation1
        {
            get
            {
                return this.fGHRSPVOrientation1Field;
            }
            set
            {
                // The orientation is stored as free text, with no list of allowed compass values
                // checked.
                this.fGHRSPVOrientation1Field = value;
            }
        }

        public string FGHRSPVShading1
        {
            get
            {
                return this.fGHRSPVShading1Field;
            }
            set
            {
                // The shading text is stored unchanged. This ends the first flue gas heat recovery
                // block.
                this.fGHRSPVShading1Field = value;
            }
        }

        /// <summary>
        /// Properties with the _2 suffix repeat the main heating set for the second system. The
        /// member names must stay exactly as they are, since the serialized element names come from
        /// them.
        /// </summary>
        public string PrimaryHeatingType1_2
        {
            get
            {
                return this.primaryHeatingType1_2Field;
            }
            set
            {
                // This property starts the second-system set. Setting it leaves
                // PrimaryHeatingType1 for the first system untouched.
                this.primaryHeatingType1_2Field = value;
            }
        }

        public string PrimaryHeatingType2_2
        {
            get
            {
                return this.primaryHeatingType2_2Field;
            }
            set
            {
                // This is the second type string of the second system, stored on its own like its
                // first-system counterpart.
                this.primaryHeatingType2_2Field = value;
            }
        }

        public string BoilerSelect_2
        {
            get
            {
                return this.boilerSelect_2Field;
            }
            set
            {
                // The second system's boiler selection is text with no link to BoilerSelect. Both
                // can hold different values.
                this.boilerSelect_2Field = value;
            }
        }

        public string BoilerManufacturer_2
        {
            get
            {
                return this.boilerManufacturer_2Field;
            }
            set
            {
                // The manufacturer is stored as given. Case and spacing are kept.
                this.boilerManufacturer_2Field = value;
            }
        }

        public string BoilerModel_2
        {
            get
            {
                return this.boilerModel_2Field;
            }
            set
            {
                // The model text is stored unchanged and independent of the manufacturer text.
                this.boilerModel_2Field = value;
            }
        }

        public string BoilerVersion_2
        {
            get
            {
                return this.boilerVersion_2Field;
            }
            set
            {
                // The version is text, so it is kept exactly as written.
                this.boilerVersion_2Field = value;
            }
        }

        public string PrimaryHeatingType3_2
        {
            get
            {
                return this.primaryHeatingType3_2Field;
            }
            set
            {
                // The third type string of the second system is stored separately from the other
                // three.
                this.primaryHeatingType3_2Field = value;
            }
        }

        public string PrimaryHeatingType4_2
        {
            get
            {
                return this.primaryHeatingType4_2Field;
            }
            set
            {
                // This is the last of the second system's four type strings.
                this.primaryHeatingType4_2Field = value;
            }
        }

        public string PrimaryHeatingControlType_2
        {
            get
            {
                return this.primaryHeatingControlType_2Field;
            }
            set
            {
                // The second system's control type is stored with no check against the first
                // system's.
                this.primaryHeatingControlType_2Field = value;
            }
        }

        public string PrimaryHeatingEmitterType_2
        {
            get
            {
                return this.primaryHeatingEmitterType_2Field;
            }
            set
            {
                // The emitter type text is kept unchanged.
                this.primaryHeatingEmitterType_2Field = value;
            }
        }

        public string FlueType_2
        {
            get
            {
                return this.flueType_2Field;
            }
            set
            {
                // The second flue type is stored independently of FlueType and of
                // FanAssistedPresent_2.
                this.flueType_2Field = value;
            }
        }

        public bool FanAssistedPresent_2
        {
            get
            {
                return this.fanAssistedPresent_2Field;
            }
            set
            {
                // The fan flag for the second system does not affect FanAssistedPresent.
                this.fanAssistedPresent_2Field = value;
            }
        }

        /// <summary>
        /// This flag and BoilerFraction_2 apply only to the second system. The first system has no
        /// matching properties.
        /// </summary>
        public bool BoilerDHWOnly_2
        {
            get
            {
                return this.boilerDHWOnly_2Field;
            }
            set
            {
                // The DHW-only flag does not change BoilerFraction_2 or any water heating
                // property.
                this.boilerDHWOnly_2Field = value;
            }
        }

        /// <summary>
        /// This fraction is a double defaulting to 0. No range is enforced here, and the setter
        /// stores whatever it is given.
        /// </summary>
        public double BoilerFraction_2
        {
            get
            {
                return this.boilerFraction_2Field;
            }
            set
            {
                // Nothing here derives a matching share for the first system, so storing 0.3 does
                // not make 0.7 appear anywhere.
                this.boilerFraction_2Field = value;
            }
        }

        /// <summary>
        /// This is a single flag on the record, not tied to either system by its name. It defaults
        /// to false.
        /// </summary>
        public bool HeatingSeparate
        {
            get
            {
                return this.heatingSeparateField;
            }
            set
            {
                // The flag is stored on its own. It does not clear or copy any of the _2
                // properties when set to false.
                this.heatingSeparateField = value;
            }
        }

        /// <summary>
        /// The second flue gas heat recovery block mirrors the first one field for field, using the
        /// suffix 2 in place of 1.
        /// </summary>
        public bool FGHRSPresent2
        {
            get
            {
                return this.fGHRSPresent2Field;
            }
            set
            {
                // Clearing this flag leaves the rest of the second block's values in place.
                this.fGHRSPresent2Field = value;
            }
        }

        /// <summary>
        /// This code is also a long that defaults to 0 when unset.
        /// </summary>
        public long FGHRSCode2
        {
            get
            {
                return this.fGHRSCode2Field;
            }
            set
            {
                // Like FGHRSCode1, any long is accepted, and the two codes are not compared with
                // each other.
                this.fGHRSCode2Field = value;
            }
        }

        public string FGHRSManufacturer2
        {
            get
            {
                return this.fGHRSManufacturer2Field;
            }
            set
            {
                // The manufacturer text of the second block is stored unchanged.
                this.fGHRSManufacturer2Field = value;
            }
        }

        public string FGHRSModel2
        {
            get
            {
                return this.fGHRSModel2Field;
            }
            set
            {
                this.fGHRSModel2Field = value;
            }
        }

        public string FGHRSVersion2
        {
            get
            {
                return this.fGHRSVersion2Field;
            }
            set
            {
                this.fGHRSVersion2Field = value;
            }
        }

        public bool FGHRSCloseCoupledStore2
        {
            get
            {
                return this.fGHRSCloseCoupledStore2Field;
            }
            set
            {
                // The close-coupled store flag of the second block is independent of the first
                // block's flag.
                this.fGHRSCloseCoupledStore2Field = value;
            }
        }

        public bool FGHRSPVPresent2
        {
            get
            {
                return this.fGHRSPVPresent2Field;
            }
            set
            {
                // The PV flag does not clear the second block's power or angle values.
                this.fGHRSPVPresent2Field = value;
            }
        }

        public double FGHRSPVPower2
        {
            get
            {
                return this.fGHRSPVPower2Field;
            }
            set
            {
                // The power is stored even when FGHRSPVPresent2 is false, as a plain double with
                // no range check.
                this.fGHRSPVPower2Field = value;
            }
        }

        public string FGHRSPVAngle2
        {
            get
            {
                return this.fGHRSPVAngle2Field;
            }
            set
            {
                this.fGHRSPVAngle2Field = value;
            }
        }

        public string FGHRSPVOrientation2
        {
            get
            {
                return this.fGHRSPVOrientation2Field;
            }
            set
            {
                this.fGHRSPVOrientation2Field = value;
            }
        }

        public string FGHRSPVShading2
        {
            get
            {
                return this.fGHRSPVShading2Field;
            }
            set
            {
                // The shading text is stored unchanged. This ends the second flue gas heat
                // recovery block.
                this.fGHRSPVShading2Field = value;
            }
        }

        /// <summary>
        /// The combined heat and power fields are plain values. The fraction and both efficiencies
        /// default to 0, and nothing here relates them to one another or limits their range.
        /// </summary>
        public string CHPFuel
        {
            get
            {
                return this.cHPFuelField;
            }
            set
            {
                // The fuel text is stored as given. It is not checked against the fraction or
                // efficiencies that follow.
                this.cHPFuelField = value;
            }
        }

        /// <summary>
        /// The name uses a lowercase "f", unlike CHPFuel and the efficiency properties. The
        /// serialized name follows it exactly.
        /// </summary>
        public double CHPfraction
        {
            get
            {
                return this.cHPfractionField;
            }
            set
            {
                // Renaming this property to CHPFraction would, by default, change the element
                // name, and XML carrying the old name would then no longer fill this property on
                // reading.
                this.cHPfractionField = value;
            }
        }

        public double CHPElectricalEfficiency
        {
            get
            {
                return this.cHPElectricalEfficiencyField;
            }
            set
            {
                // Values above 1 or 100 are stored unchanged. Whether efficiencies are fractions
                // or percentages is not fixed by this class.
                this.cHPElectricalEfficiencyField = value;
            }
        }

        public double CHPHeatEfficiency
        {
            get
            {
                return this.cHPHeatEfficiencyField;
            }
            set
            {
                // The heat efficiency is independent of CHPElectricalEfficiency. Their sum is not
                // checked, so 0.6 and 0.6 are both kept.
                this.cHPHeatEfficiencyField = value;
            }
        }

        public string MainsDistributionType
        {
            get
            {
                return this.mainsDistributionTypeField;
            }
            set
            {
                // The distribution type is free text stored unchanged.
                this.mainsDistributionTypeField = value;
            }
        }

        /// <summary>
        /// There are two secondary heating type strings, and both default to null.
        /// </summary>
        public string SecondaryHeatingType1
        {
            get
            {
                return this.secondaryHeatingType1Field;
            }
            set
            {
                // The first secondary type is stored separately. Setting it leaves
                // SecondaryHeatingType2 as it was.
                this.secondaryHeatingType1Field = value;
            }
        }

        public string SecondaryHeatingType2
        {
            get
            {
                return this.secondaryHeatingType2Field;
            }
            set
            {
                // The second secondary type can be set while the first is null, and the order is
                // not enforced.
                this.secondaryHeatingType2Field = value;
            }
        }

        public string WaterHeatingType
        {
            get
            {
                return this.waterHeatingTypeField;
            }
            set
            {
                // The water heating type is stored as text. It does not set the immersion flags or
                // cylinder fields.
                this.waterHeatingTypeField = value;
            }
        }

        /// <summary>
        /// The two immersion flags are independent bools. This class does not tie them to
        /// WaterHeatingType.
        /// </summary>
        public bool ElectricImmersionSeparateCylinder
        {
            get
            {
                return this.electricImmersionSeparateCylinderField;
            }
            set
            {
                // This flag is stored alone. It does not change ElectricImmersionOffPeak.
                this.electricImmersionSeparateCylinderField = value;
            }
        }

        public bool ElectricImmersionOffPeak
        {
            get
            {
                return this.electricImmersionOffPeakField;
            }
            set
            {
                // The off-peak flag can be true while the separate-cylinder flag is false. Both
                // are simply stored.
                this.electricImmersionOffPeakField = value;
            }
        }

        /// <summary>
        /// The cylinder size is a string, while the other size below is an int. They are separate
        /// properties, and setting one does not change the other.
        /// </summary>
        public string CylinderSize
        {
            get
            {
                return this.cylinderSizeField;
            }
            set
            {
                // Setting a size string here does not clear OtherCylinderSize, so both can carry
                // values at once.
                this.cylinderSizeField = value;
            }
        }

        /// <summary>
        /// This defaults to 0 when unset, and any int, including a negative one, is accepted.
        /// </summary>
        public int OtherCylinderSize
        {
            get
            {
                return this.otherCylinderSizeField;
            }
            set
            {
                // The value is not linked to CylinderSize, and XmlConvert writes it as plain
                // digits, for example "140".
                this.otherCylinderSizeField = value;
            }
        }

        public string CylinderInsulationType
        {
            get
            {
                return this.cylinderInsulationTypeField;
            }
            set
            {
                // The insulation type is stored as free text with no list of allowed values.
                this.cylinderInsulationTypeField = value;
            }
        }

        /// <summary>
        /// The insulation thickness is a string, not a number, so it is sent as text exactly as
        /// given.
        /// </summary>
        public string CylinderInsulationThickness
        {
            get
            {
                return this.cylinderInsulationThicknessField;
            }
            set
            {
                // Because this is text, a value such as "25mm" keeps its unit letters and is not
                // parsed to a number here.
                this.cylinderInsulationThicknessField = value;
            }
        }

        public bool CylinderStatPresent
        {
            get
            {
                return this.cylinderStatPresentField;
            }
            set
            {
                // The thermostat flag is stored on its own and is not tied to any cylinder size.
                this.cylinderStatPresentField = value;
            }
        }

        /// <summary>
        /// The DHW-only fields hold a source, a fuel, two efficiencies and a fraction. The three
        /// numbers are doubles that default to 0, and no range is enforced on them.
        /// </summary>
        public string DHWOnlySource
        {
            get
            {
                return this.dHWOnlySourceField;
            }
            set
            {
                // The DHW-only source text is stored unchanged, independent of BoilerDHWOnly_2.
                this.dHWOnlySourceField = value;
            }
        }

        public string DHWOnlyFuel
        {
            get
            {
                return this.dHWOnlyFuelField;
            }
            set
            {
                // The fuel is stored as text and not checked against the source.
                this.dHWOnlyFuelField = value;
            }
        }

        public double DHWOnlyHeatEfficiency
        {
            get
            {
                return this.dHWOnlyHeatEfficiencyField;
            }
            set
            {
                // The heat efficiency is a plain double, so 85 and 0.85 are both kept as given.
                this.dHWOnlyHeatEfficiencyField = value;
            }
        }

        public double DHWOnlyFraction
        {
            get
            {
                return this.dHWOnlyFractionField;
            }
            set
            {
                // The fraction is stored without regard to BoilerFraction_2 or CHPfraction, and
                // nothing here sums them.
                this.dHWOnlyFractionField = value;
            }
        }

        public double DHWOnlyElectricalEfficiency
        {
            get
            {
                return this.dHWOnlyElectricalEfficiencyField;
            }
            set
            {
                // The electrical efficiency is stored unchanged. It is the last property of the
                // record in declaration order, so by default its element is written last.
                this.dHWOnlyElectricalEfficiencyField = value;
            }
        }
    }



}
