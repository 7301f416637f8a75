/*
 * Turns the stored column names of the housing-condition survey and the environmental assessment
 * into the headers people read, and names the two columns of each module's attribute list. Each of
 * the four methods is one switch over the exact field name. A listed name returns a fixed literal,
 * and any other name is returned as given. The methods read no fields and keep no state, so they
 * can be called in any order and any number of times. They are private, so only other parts of the
 * partial DataDictionary class can reach them.
 */
using System;
using System.Collections.Generic;
using Lifespan.Core;
namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        #region Code, Cost and Compliance reporting

        #region DecentHomes

        /// <summary>
        /// Maps a stored housing-condition field name to its column label. The switch on a string
        /// compares ordinally and is case-sensitive, so "dh1_1" or " DH1_1" falls through to
        /// default unchanged. A null name matches no case and is returned as null. Each name may
        /// appear only once in the switch, because a duplicate case label will not compile.
        /// </summary>
        private string GetDecentHomesHumanDescription(string Fieldname)
        {
            // Matching is on the whole string. A qualified or bracketed form such as '[DH1_1]'
            // matches no case and comes back as given, so callers must pass the bare field name to
            // get a label.
            switch (Fieldname)
            {
                #region DecentHomes component codes

                case "Comments":
                    return "Comments";


                // 'Compliant' gains the word 'Dwelling' so the header says what is compliant. The
                // per-criterion verdicts, DH1Compliant to DH4Compliant, are labelled by letter
                // instead, further down.
                case "Compliant":
                    return "Dwelling Compliant";


                case "CompliantOverride":
                    return "Make Dwelling Compliant";


                // The reason's label is the bare word 'Reason', with no mention of the override.
                // Nothing in the header itself ties it to 'Make Dwelling Compliant'.
                case "CompliantOverrideReason":
                    return "Reason";


                // Each DH1 requirement has four fields that share one base text. The plain name
                // gives the text bare, and the Cost, MinimumCost and Override suffixes append '
                // (Cost)', ' (Min Cost)' and ' (Override)'. For example, DH1_1MinimumCost returns
                // 'Structurally Stable (Min Cost)'. A new requirement needs all four cases, plus
                // its Completed case further down, or the missing ones show their raw names.
                case "DH1_1":
                    return "Structurally Stable";


                // Every per-item label shortens 'Minimum' to 'Min'. The dwelling-wide
                // 'MinimumCost' further down keeps the word in full as 'Minimum Cost'.
                case "DH1_1Cost":
                    return "Structurally Stable (Cost)";


                case "DH1_1MinimumCost":
                    return "Structurally Stable (Min Cost)";


                case "DH1_1Override":
                    return "Structurally Stable (Override)";


                // DH1_2 to DH1_9 repeat the DH1_1 pattern exactly, and only the base text changes.
                // Editing a base text therefore means editing it in all five of its cases (plain,
                // Cost, MinimumCost, Override and Completed) to keep them in step.
                case "DH1_2":
                    return "Free from Serious Disrepair";


                case "DH1_2Cost":
                    return "Free from Serious Disrepair (Cost)";


                case "DH1_2MinimumCost":
                    return "Free from Serious Disrepair (Min Cost)";


                case "DH1_2Override":
                    return "Free from Serious Disrepair (Override)";


                // This label and several others below contain commas, so any comma-separated
                // output of these headers needs them quoted to keep each header in one field.
                case "DH1_3":
                    return "Adequate Provision for Lighting, Heating and Ventilation";


                case "DH1_3Cost":
                    return "Adequate Provision for Lighting, Heating and Ventilation (Cost)";


                case "DH1_3MinimumCost":
                    return "Adequate Provision for Lighting, Heating and Ventilation (Min Cost)";


                case "DH1_3Override":
                    return "Adequate Provision for Lighting, Heating and Ventilation (Override)";


                case "DH1_4":
                    return "Free from Dampness affecting the Health of the Occupants";


                case "DH1_4Cost":
                    return "Free from Dampness affecting the Health of the Occupants (Cost)";


                case "DH1_4MinimumCost":
                    return "Free from Dampness affecting the Health of the Occupants (Min Cost)";


                case "DH1_4Override":
                    return "Free from Dampness affecting the Health of the Occupants (Override)";


                case "DH1_5":
                    return "Suitably Located WC for Exclusive Use of the Occupants";


                case "DH1_5Cost":
                    return "Suitably Located WC for Exclusive Use of the Occupants (Cost)";


                case "DH1_5MinimumCost":
                    return "Suitably Located WC for Exclusive Use of the Occupants (Min Cost)";


                case "DH1_5Override":
                    return "Suitably Located WC for Exclusive Use of the Occupants (Override)";


                case "DH1_6":
                    return "Bath or Shower and Wash-Hand Basin, with Hot and Cold Water";


                case "DH1_6Cost":
                    return "Bath or Shower and Wash-Hand Basin, with Hot and Cold Water (Cost)";


                case "DH1_6MinimumCost":
                    return "Bath or Shower and Wash-Hand Basin, with Hot and Cold Water (Min Cost)";


                case "DH1_6Override":
                    return "Bath or Shower and Wash-Hand Basin, with Hot and Cold Water (Override)";


                case "DH1_7":
                    return "Effective System for the Drainage of Foul, Waste and Surface Water";


                case "DH1_7Cost":
                    return "Effective System for the Drainage of Foul, Waste and Surface Water (Cost)";


                case "DH1_7MinimumCost":
                    return "Effective System for the Drainage of Foul, Waste and Surface Water (Min Cost)";


                case "DH1_7Override":
                    return "Effective System for the Drainage of Foul, Waste and Surface Water (Override)";


                // The return spans two source lines only for width. The literal is one string with
                // no line break, unlike the environmental labels further down that embed CRLF
                // pairs.
                case "DH1_8":
                    return
                        "Satisfactory Facilities for the Preparation and Cooking of Food, Including a Sink with Hot and Cold Water";


                case "DH1_8Cost":
                    return
                        "Satisfactory Facilities for the Preparation and Cooking of Food, Including a Sink with Hot and Cold Water (Cost)";


                case "DH1_8MinimumCost":
                    return
                        "Satisfactory Facilities for the Preparation and Cooking of Food, Including a Sink with Hot and Cold Water (Min Cost)";


                case "DH1_8Override":
                    return
                        "Satisfactory Facilities for the Preparation and Cooking of Food, Including a Sink with Hot and Cold Water (Override)";


                case "DH1_9":
                    return "Adequate Piped Supply of Wholesome Water";


                case "DH1_9Cost":
                    return "Adequate Piped Supply of Wholesome Water (Cost)";


                case "DH1_9MinimumCost":
                    return "Adequate Piped Supply of Wholesome Water (Min Cost)";


                case "DH1_9Override":
                    return "Adequate Piped Supply of Wholesome Water (Override)";


                // At this level the criteria are labelled by letter: DH1 to DH4 read as Criteria A
                // to D. The individual requirements under them use descriptive text instead.
                case "DH1Compliant":
                    return "Criteria A";


                case "DH1MinimumCost":
                    return "Criteria A (Min Cost)";


                // These aggregate fields are returned under their raw names, which is the same
                // result default would give. Giving one of them a readable label here changes only
                // that column.
                case "DH1NonCompliantAttributes":
                    return "DH1NonCompliantAttributes";


                // At criterion level, 'TotalCost' gets the same ' (Cost)' suffix as the
                // per-requirement 'Cost' fields. 'Criteria A (Cost)' is the criterion's total and
                // 'Structurally Stable (Cost)' is one requirement's cost, and only the prefix
                // tells them apart.
                case "DH1TotalCost":
                    return "Criteria A (Cost)";


                // Criterion B has no DH2_n fields. Its items are split into eleven Key components
                // (DH2Key1 to DH2Key11) and three Other components (DH2Other1 to DH2Other3). Each
                // has Cost, MinimumCost, Override, Age, Poor and Completed variants.
                case "DH2Compliant":
                    return "Criteria B";


                // The switch compares whole strings, not prefixes, so 'DH2Key1' matches only this
                // case and never 'DH2Key10' or 'DH2Key11'.
                case "DH2Key1":
                    return "Wall Structure";


                case "DH2Key10":
                    return "Electrics";


                case "DH2Key10Cost":
                    return "Electrics (Cost)";


                case "DH2Key10MinimumCost":
                    return "Electrics (Min Cost)";


                case "DH2Key10Override":
                    return "Electrics (Override)";


                // Key11 'Gas System' and Key8 'Gas Boilers/Gas Fires' are separate components.
                // Both headers contain 'Gas', so only the rest of the text tells them apart.
                case "DH2Key11":
                    return "Gas System";


                case "DH2Key11Cost":
                    return "Gas System (Cost)";


                case "DH2Key11MinimumCost":
                    return "Gas System (Min Cost)";


                case "DH2Key11Override":
                    return "Gas System (Override)";


                // The case order has no effect on matching, so the "Key1" entries can sit after
                // "Key11" without changing any result.
                case "DH2Key1Cost":
                    return "Wall Structure (Cost)";


                case "DH2Key1MinimumCost":
                    return "Wall Structure (Min Cost)";


                case "DH2Key1Override":
                    return "Wall Structure (Override)";


                case "DH2Key2":
                    return "Wall Finish";


                case "DH2Key2Cost":
                    return "Wall Finish (Cost)";


                case "DH2Key2MinimumCost":
                    return "Wall Finish (Min Cost)";


                case "DH2Key2Override":
                    return "Wall Finish (Override)";


                case "DH2Key3":
                    return "Roof Structure";


                case "DH2Key3Cost":
                    return "Roof Structure (Cost)";


                case "DH2Key3MinimumCost":
                    return "Roof Structure (Min Cost)";


                case "DH2Key3Override":
                    return "Roof Structure (Override)";


                case "DH2Key4":
                    return "Roof Covering";


                case "DH2Key4Cost":
                    return "Roof Covering (Cost)";


                case "DH2Key4MinimumCost":
                    return "Roof Covering (Min Cost)";


                case "DH2Key4Override":
                    return "Roof Covering (Override)";


                case "DH2Key5":
                    return "Chimneys";


                case "DH2Key5Cost":
                    return "Chimneys (Cost)";


                case "DH2Key5MinimumCost":
                    return "Chimneys (Min Cost)";


                case "DH2Key5Override":
                    return "Chimneys (Override)";


                case "DH2Key6":
                    return "Windows";


                case "DH2Key6Cost":
                    return "Windows (Cost)";


                case "DH2Key6MinimumCost":
                    return "Windows (Min Cost)";


                case "DH2Key6Override":
                    return "Windows (Override)";


                case "DH2Key7":
                    return "External Doors";


                case "DH2Key7Cost":
                    return "External Doors (Cost)";


                case "DH2Key7MinimumCost":
                    return "External Doors (Min Cost)";


                case "DH2Key7Override":
                    return "External Doors (Override)";


                case "DH2Key8":
                    return "Gas Boilers/Gas Fires";


                case "DH2Key8Cost":
                    return "Gas Boilers/Gas Fires (Cost)";


                case "DH2Key8MinimumCost":
                    return "Gas Boilers/Gas Fires (Min Cost)";


                case "DH2Key8Override":
                    return "Gas Boilers/Gas Fires (Override)";


                case "DH2Key9":
                    return "Storage Heaters";


                case "DH2Key9Cost":
                    return "Storage Heaters (Cost)";


                case "DH2Key9MinimumCost":
                    return "Storage Heaters (Min Cost)";


                case "DH2Key9Override":
                    return "Storage Heaters (Override)";


                // The Age and Poor fields use the component number after the word, as in
                // "DH2KeyAge1", not after "Key". The number still matches the same component as
                // "DH2Key1", so 1 is always Wall Structure and 10 is always Electrics.
                case "DH2KeyAge1":
                    return "Wall Structure (Age)";


                // Age and Poor variants exist only for the DH2 Key and Other components. A name
                // such as 'DH1_1Age' or 'DH3_1Poor' has no case and comes back unchanged.
                case "DH2KeyAge10":
                    return "Electrics (Age)";


                case "DH2KeyAge11":
                    return "Gas System (Age)";


                case "DH2KeyAge2":
                    return "Wall Finish (Age)";


                case "DH2KeyAge3":
                    return "Roof Structure (Age)";


                case "DH2KeyAge4":
                    return "Roof Covering (Age)";


                case "DH2KeyAge5":
                    return "Chimneys (Age)";


                case "DH2KeyAge6":
                    return "Windows (Age)";


                case "DH2KeyAge7":
                    return "External Doors (Age)";


                case "DH2KeyAge8":
                    return "Gas Boilers/Gas Fires (Age)";


                case "DH2KeyAge9":
                    return "Storage Heaters (Age)";


                // The Key sub-group's own aggregates, DH2KeyCompliant, DH2KeyMinimumCost and
                // DH2KeyTotalCost, all stay raw. Criterion B as a whole gets 'Criteria B',
                // 'Criteria B (Min Cost)' and 'Criteria B (Cost)'. The Other sub-group's
                // DH2OtherCompliant, DH2OtherMinimumCost and DH2OtherTotalCost likewise stay raw.
                case "DH2KeyCompliant":
                    return "DH2KeyCompliant";


                case "DH2KeyMinimumCost":
                    return "DH2KeyMinimumCost";


                case "DH2KeyPoor1":
                    return "Wall Structure (Poor)";


                case "DH2KeyPoor10":
                    return "Electrics (Poor)";


                case "DH2KeyPoor11":
                    return "Gas System (Poor)";


                case "DH2KeyPoor2":
                    return "Wall Finish (Poor)";


                case "DH2KeyPoor3":
                    return "Roof Structure (Poor)";


                case "DH2KeyPoor4":
                    return "Roof Covering (Poor)";


                case "DH2KeyPoor5":
                    return "Chimneys (Poor)";


                case "DH2KeyPoor6":
                    return "Windows (Poor)";


                case "DH2KeyPoor7":
                    return "External Doors (Poor)";


                case "DH2KeyPoor8":
                    return "Gas Boilers/Gas Fires (Poor)";


                case "DH2KeyPoor9":
                    return "Storage Heaters (Poor)";


                case "DH2KeyTotalCost":
                    return "DH2KeyTotalCost";


                case "DH2MinimumCost":
                    return "Criteria B (Min Cost)";


                case "DH2NonCompliantAttributes":
                    return "DH2NonCompliantAttributes";


                // The three Other components reuse the Key scheme with 'Other' in place of 'Key':
                // plain, Cost, MinimumCost and Override, then OtherAge, OtherPoor and Completed.
                // 'Kitchen' and 'Bathroom' here are separate from the DH3 kitchen and bathroom
                // requirements, which have their own longer labels.
                case "DH2Other1":
                    return "Kitchen";


                case "DH2Other1Cost":
                    return "Kitchen (Cost)";


                case "DH2Other1MinimumCost":
                    return "Kitchen (Min Cost)";


                case "DH2Other1Override":
                    return "Kitchen (Override)";


                // Kitchen, Bathroom and Central Heating/Boiler Distribution are the only Other
                // components. A name such as 'DH2Other4' has no case and is returned as it is.
                case "DH2Other2":
                    return "Bathroom";


                case "DH2Other2Cost":
                    return "Bathroom (Cost)";


                case "DH2Other2MinimumCost":
                    return "Bathroom (Min Cost)";


                case "DH2Other2Override":
                    return "Bathroom (Override)";


                case "DH2Other3":
                    return "Central Heating/Boiler Distribution";


                case "DH2Other3Cost":
                    return "Central Heating/Boiler Distribution (Cost)";


                case "DH2Other3MinimumCost":
                    return "Central Heating/Boiler Distribution (Min Cost)";


                case "DH2Other3Override":
                    return "Central Heating/Boiler Distribution (Override)";


                case "DH2OtherAge1":
                    return "Kitchen (Age)";


                case "DH2OtherAge2":
                    return "Bathroom (Age)";


                case "DH2OtherAge3":
                    return "Central Heating/Boiler Distribution (Age)";


                case "DH2OtherCompliant":
                    return "DH2OtherCompliant";


                case "DH2OtherMinimumCost":
                    return "DH2OtherMinimumCost";


                case "DH2OtherPoor1":
                    return "Kitchen (Poor)";


                case "DH2OtherPoor2":
                    return "Bathroom (Poor)";


                case "DH2OtherPoor3":
                    return "Central Heating/Boiler Distribution (Poor)";


                case "DH2OtherTotalCost":
                    return "DH2OtherTotalCost";


                case "DH2TotalCost":
                    return "Criteria B (Cost)";


                // The ages of 20 and 30 years appear only in these label strings. Nothing here
                // checks or enforces them.
                case "DH3_1":
                    return "Kitchen less than/or 20 Years Old";


                case "DH3_1Cost":
                    return "Kitchen less than/or 20 Years Old (Cost)";


                case "DH3_1MinimumCost":
                    return "Kitchen less than/or 20 Years Old (Min Cost)";


                case "DH3_1Override":
                    return "Kitchen less than/or 20 Years Old (Override)";


                case "DH3_2":
                    return "Kitchen Space and Layout Adequate";


                case "DH3_2Cost":
                    return "Kitchen Space and Layout Adequate (Cost)";


                case "DH3_2MinimumCost":
                    return "Kitchen Space and Layout Adequate (Min Cost)";


                case "DH3_2Override":
                    return "Kitchen Space and Layout Adequate (Override)";


                // The wording 'less than/or' appears in both the kitchen and bathroom age labels.
                // It is repeated verbatim in their Cost, Min Cost, Override and Completed labels,
                // so changing it means editing all five cases.
                case "DH3_3":
                    return "Bathroom less than/or 30 Years Old";


                case "DH3_3Cost":
                    return "Bathroom less than/or 30 Years Old (Cost)";


                case "DH3_3MinimumCost":
                    return "Bathroom less than/or 30 Years Old (Min Cost)";


                case "DH3_3Override":
                    return "Bathroom less than/or 30 Years Old (Override)";


                case "DH3_4":
                    return "Bathroom and WC Location Adequate";


                case "DH3_4Cost":
                    return "Bathroom and WC Location Adequate (Cost)";


                case "DH3_4MinimumCost":
                    return "Bathroom and WC Location Adequate (Min Cost)";


                case "DH3_4Override":
                    return "Bathroom and WC Location Adequate (Override)";


                case "DH3_5":
                    return "Noise Insulation Adequate";


                case "DH3_5Cost":
                    return "Noise Insulation Adequate (Cost)";


                case "DH3_5MinimumCost":
                    return "Noise Insulation Adequate (Min Cost)";


                case "DH3_5Override":
                    return "Noise Insulation Adequate (Override)";


                case "DH3_6":
                    return "Communal Entrance Area Size and Layout Adequate";


                case "DH3_6Cost":
                    return "Communal Entrance Area Size and Layout Adequate (Cost)";


                case "DH3_6MinimumCost":
                    return "Communal Entrance Area Size and Layout Adequate (Min Cost)";


                case "DH3_6Override":
                    return "Communal Entrance Area Size and Layout Adequate (Override)";


                // Criteria C and D continue the letter scheme, so the letter is the DH number's
                // place in the alphabet: DH1 gives A, DH3 gives C and DH4 gives D.
                case "DH3Compliant":
                    return "Criteria C";


                case "DH3MinimumCost":
                    return "Criteria C (Min Cost)";


                case "DH3NonCompliantAttributes":
                    return "DH3NonCompliantAttributes";


                case "DH3TotalCost":
                    return "Criteria C (Cost)";


                // For criterion D the plain field name carries the "(Type)" suffix and the
                // "Compliant" field carries the bare label. This is the reverse of criteria A to
                // C, where the plain name gets the bare label. A loop that builds these labels
                // from a suffix pattern would get this group wrong.
                case "DH4_1":
                    return "Heating System (Type)";


                // The DH4 items are the only requirements with a per-item Compliant field. A name
                // such as 'DH1_1Compliant' has no case and is returned unchanged.
                case "DH4_1Compliant":
                    return "Heating System";


                case "DH4_1Cost":
                    return "Heating System (Cost)";


                case "DH4_1MinimumCost":
                    return "Heating System (Min Cost)";


                case "DH4_1Override":
                    return "Heating System (Override)";


                case "DH4_2":
                    return "Wall Type (Type)";


                case "DH4_2Compliant":
                    return "Wall Type";


                case "DH4_2Cost":
                    return "Wall Type (Cost)";


                case "DH4_2MinimumCost":
                    return "Wall Type (Min Cost)";


                case "DH4_2Override":
                    return "Wall Type (Override)";


                // 'Roof Insulation' is the DH4_3 label here and also the environmental label for
                // Ene1a. The two switches are separate, so the same text serves two different
                // fields in two modules.
                case "DH4_3":
                    return "Roof Insulation (Type)";


                case "DH4_3Compliant":
                    return "Roof Insulation";


                case "DH4_3Cost":
                    return "Roof Insulation (Cost)";


                case "DH4_3MinimumCost":
                    return "Roof Insulation (Min Cost)";


                case "DH4_3Override":
                    return "Roof Insulation (Override)";


                case "DH4Compliant":
                    return "Criteria D";


                case "DH4MinimumCost":
                    return "Criteria D (Min Cost)";


                case "DH4NonCompliantAttributes":
                    return "DH4NonCompliantAttributes";


                case "DH4TotalCost":
                    return "Criteria D (Cost)";


                // DHCode and PropertyCode are returned unchanged, so these columns show their
                // stored names while neighbours such as DwellingType get spaced labels.
                case "DHCode":
                    return "DHCode";


                case "DwellingType":
                    return "Dwelling Type";


                // The dwelling-wide totals use spelled-out headers, 'Minimum Cost' and 'Total
                // Cost'. They do not use the bracketed '(Min Cost)' and '(Cost)' suffixes of the
                // per-item and per-criterion fields.
                case "MinimumCost":
                    return "Minimum Cost";


                case "PropertyCode":
                    return "PropertyCode";


                case "TotalCost":
                    return "Total Cost";


                // The two dwelling-wide non-compliance counts stay raw, like the per-criterion
                // NonCompliantAttributes fields above.
                case "TotalNonCompliantAttributes":
                    return "TotalNonCompliantAttributes";


                case "TotalNonCompliantCategories":
                    return "TotalNonCompliantCategories";


                case "Updated":
                    return "Updated";


                // SurveyDate is shown as 'Assessment Date'. The environmental mapping gives the
                // same label to its AssessmentDate field, so two differently named fields in two
                // modules share one header text.
                case "SurveyDate":
                    return "Assessment Date";


                // RescheduleDate, and ArchiveDate further down, stay raw, so their headers keep
                // the unspaced field name.
                case "RescheduleDate":
                    return "RescheduleDate";


                // The completion flags return exactly the same label as the criterion they belong
                // to, so "DH1_1" and "DH1_1Completed" both read "Structurally Stable". A grid that
                // shows both columns gets two identical headers, and a caller that needs to tell
                // them apart must do so by the field name, not by the label.
                case "DH1_1Completed":
                    return "Structurally Stable";


                // Completed variants exist for every DH1, DH3 and DH4 requirement and for every
                // DH2 Key and Other component. They do not exist for the Age or Poor variants or
                // for the criterion-level fields, so 'DH2KeyAge1Completed' or 'DH1Completed' falls
                // to default.
                case "DH1_2Completed":
                    return "Free from Serious Disrepair";


                case "DH1_3Completed":
                    return "Adequate Provision for Lighting, Heating and Ventilation";


                case "DH1_4Completed":
                    return "Free from Dampness affecting the Health of the Occupants";


                case "DH1_5Completed":
                    return "Suitably Located WC for Exclusive Use of the Occupants";


                case "DH1_6Completed":
                    return "Bath or Shower and Wash-Hand Basin, with Hot and Cold Water";


                case "DH1_7Completed":
                    return "Effective System for the Drainage of Foul, Waste and Surface Water";


                case "DH1_8Completed":
                    return
                        "Satisfactory Facilities for the Preparation and Cooking of Food, Including a Sink with Hot and Cold Water";


                case "DH1_9Completed":
                    return "Adequate Piped Supply of Wholesome Water";


                case "DH2Key1Completed":
                    return "Wall Structure";


                case "DH2Key2Completed":
                    return "Wall Finish";


                case "DH2Key3Completed":
                    return "Roof Structure";


                case "DH2Key4Completed":
                    return "Roof Covering";


                case "DH2Key5Completed":
                    return "Chimneys";


                case "DH2Key6Completed":
                    return "Windows";


                case "DH2Key7Completed":
                    return "External Doors";


                case "DH2Key8Completed":
                    return "Gas Boilers/Gas Fires";


                case "DH2Key9Completed":
                    return "Storage Heaters";


                case "DH2Key10Completed":
                    return "Electrics";


                case "DH2Key11Completed":
                    return "Gas System";


                case "DH2Other1Completed":
                    return "Kitchen";


                case "DH2Other2Completed":
                    return "Bathroom";


                case "DH2Other3Completed":
                    return "Central Heating/Boiler Distribution";


                case "DH3_1Completed":
                    return "Kitchen less than/or 20 Years Old";


                case "DH3_2Completed":
                    return "Kitchen Space and Layout Adequate";


                case "DH3_3Completed":
                    return "Bathroom less than/or 30 Years Old";


                case "DH3_4Completed":
                    return "Bathroom and WC Location Adequate";


                case "DH3_5Completed":
                    return "Noise Insulation Adequate";


                case "DH3_6Completed":
                    return "Communal Entrance Area Size and Layout Adequate";


                // Each DH4 Completed case returns the label of the Compliant field, not the
                // '(Type)' label of the plain field. DH4_1Completed and DH4_1Compliant therefore
                // both read 'Heating System', while DH4_1 reads 'Heating System (Type)'.
                case "DH4_1Completed":
                    return "Heating System";


                case "DH4_2Completed":
                    return "Wall Type";


                case "DH4_3Completed":
                    return "Roof Insulation";


                case "ArchiveDate":
                    return "ArchiveDate";


                case "SurveyorName":
                    return "Surveyor Name";


                #endregion

                // Any name not listed here comes back as it is, so a newly added field still shows
                // up under its raw name instead of failing. For this reason the cases that return
                // their own name could be removed without changing the output.
                default:
                    return Fieldname;
            }
        }


        /// <summary>
        /// Labels the two columns of the decent-homes attribute list. Every other name passes
        /// through unchanged, and a null name returns null.
        /// </summary>
        private string GetDecentHomesAttributeListHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // The 'DH' prefix on these two headers is the only difference from the
                // environmental version, which uses 'Ec'. Both switches match 'Category' and
                // 'Attribute' exactly.
                case "Category":
                    return "DH Criteria";
                case "Attribute":
                    return "DH Requirement";
                default:
                    return Fieldname;
            }
        }

        #endregion

        #region Ecohomes

        /// <summary>
        /// Maps a stored environmental-assessment field name to its column label. The rules for
        /// case, null and unknown names are the same as in the decent-homes mapping. "Comments"
        /// appears in both methods without conflict because each switch is separate.
        /// </summary>
        private string GetEcohomesHumanDescription(string Fieldname)
        {
            // This is the same whole-string lookup as the decent-homes switch. The two sets of
            // names overlap only in 'Comments', so passing an environmental name to the
            // decent-homes method returns it unchanged, and the reverse holds too.
            switch (Fieldname)
            {
                #region Ecohomes section codes

                // The first six cases are the assessment's descriptive columns. The rest follow
                // the section codes: a header such as 'Man1', lettered sub-items such as 'Man1a',
                // options such as 'Man1bOption1', and a section total such as 'ManTotal'.
                case "SiteReference":
                    return "Site Reference";


                // HouseType is shown as 'Property Type'. The header words do not match the field
                // name, so finding the field from a header needs this mapping in reverse.
                case "HouseType":
                    return "Property Type";


                case "AgeBand":
                    return "Age Band";


                case "Comments":
                    return "Comments";


                case "AssessmentDate":
                    return "Assessment Date";


                case "LastUpdatedDate":
                    return "Last Updated";


                // Each section header keeps its code as a prefix, such as "Man1 - ...". Its
                // sub-items (a, b, ...) and their options carry only descriptive text, so a
                // sub-item label read on its own does not show which section it belongs to.
                case "Man1":
                    return "Man1 - Energy Policy";


                case "Man1a":
                    return "Policy Endorsed by Management";


                case "Man1b":
                    // The Man1b label names 'CHP / Renewables' in that order, but its options are
                    // the other way round. Option1 is the renewables study and Option2 is the CHP
                    // study.
                    return "Commitment to CHP / Renewables";


                // Option numbers restart at 1 within each sub-item, so Man1bOption1 and
                // Ene1aOption1 are different fields with unrelated labels. Only sub-items that
                // have choices get option cases; Man1a, for example, has none.
                case "Man1bOption1":
                    return "Feasibility Study for Renewables Carried Out";


                case "Man1bOption2":
                    return "Feasibility Study for CHP Carried Out";


                case "Man2":
                    return "Man2 - Energy Efficiency Advice";


                case "Man2a":
                    return "Verbal and Written Advice on Efficient Use of Heating System";


                case "Man2b":
                    return "Written Advice on Energy Efficiency Measures and Purchasing Efficient Appliances";


                case "Man3":
                    return "Man3 - Environmental Policy";


                case "Man3a":
                    return "Environmental Policy Published and Endorsed by Management";


                case "Man3b":
                    return "Environmentally Related Maintenance Policy in Place";


                case "Man4":
                    return "Man4 - Energy Labelled Appliances";


                // Man4a's options break the plain numbering. Option1a and Option1b are two parts
                // of option 1, followed by Option2, so building option names as 'Option' plus an
                // integer would miss the two lettered ones.
                case "Man4a":
                    return "Encourage Purchase of Energy Efficient Appliances";


                // The double space inside this label is part of the returned text. Any caller that
                // compares labels has to match it exactly.
                case "Man4aOption1a":
                    return "Fridges, Freezers and Fridge-Freezers have an  A+ Rating";


                case "Man4aOption1b":
                    return
                        "Washing Machines and Dishwashers have an A Rating, Washer dryers and Tumble dryers have a B Rating";


                // The words '(as in Man2)' are text inside the label that point the reader to the
                // Man2 section. Nothing is resolved or looked up from them.
                case "Man4aOption2":
                    return
                        "Appliances are Not Provided but Advice is given on Purchasing Energy Efficient Appliances (as in Man2)";


                // The section totals and the overall "Total" are labelled here only. How the
                // credits are added up is not done in this method.
                case "ManTotal":
                    return "Total Corporate Management Credits";


                // Ene1 has six sub-items, a to f, the most of any energy section. Only a, b and e
                // have options: two, three and three respectively.
                case "Ene1":
                    return "Ene1 - Fabric Energy Loss";


                case "Ene1a":
                    return "Roof Insulation";


                case "Ene1aOption1":
                    // The 250mm depth and the building-regulation years in these option labels are
                    // text only. No value in this method is compared against them.
                    return "250mm or more Loft Insulation Between and Over Joists";


                case "Ene1aOption2":
                    return "Roof Insulation Between Rafters (compliant with 2006 building regs)";


                case "Ene1b":
                    return "Wall Insulation";


                case "Ene1bOption1":
                    return "Cavity Wall with Full Insulation";


                case "Ene1bOption2":
                    return "Solid Wall with External Insulation (compliant with 2002 building regs)";


                case "Ene1bOption3":
                    return "Solid Wall with Internal Dry Lining (compliant with 2002 building regs)";


                case "Ene1c":
                    return "Floor Insulation (compliant with 2002 building regs)";


                case "Ene1d":
                    return "Windows and Doors Adequately Draught-Proofed";


                case "Ene1e":
                    return "Glazing";


                case "Ene1eOption1":
                    return "Single-glazed with full Draught-Proofing and Secondary Glazing";


                case "Ene1eOption2":
                    return "Full Double-Glazing with Seals Complete and Intact";


                case "Ene1eOption3":
                    return "Full Triple-Glazing with Seals Complete and Intact";


                case "Ene1f":
                    return "Enclosed Front Porch";


                case "Ene2":
                    return "Ene2 - Energy Efficient Fittings";


                // Ene2 has four sub-items with no options. Ene2c and Ene2d both concern low-energy
                // light fittings: c covers the kitchen, hall and living room, and d covers all
                // rooms.
                case "Ene2a":
                    return "Condensing Boiler Provided";


                // The single quotes round A are characters of the label. They need no escaping
                // inside a double-quoted C# literal.
                case "Ene2b":
                    return "Boiler is 'A' Rated under the EU labelling scheme";


                case "Ene2c":
                    return "Low energy Light Fittings in the Kitchen, Hall and Living Room";


                case "Ene2d":
                    return "Low energy Light Fittings in All Rooms";


                case "Ene3":
                    return "Ene3 - Heating System Controls";


                case "Ene3a":
                    return "Controls to Ensure that the Heating System Operates Efficiently";


                case "Ene3aOption1":
                    return "Wet System with Controls that Ensure Efficiency";


                case "Ene3aOption2":
                    return "Electric Storage Radiators with Auto Charge and Fan Assist";


                case "Ene3b":
                    return "Advice given on how to Operate the Actual Heating Controls in the Property";


                // Ene4 has one sub-item. Its two option labels name an RdSAP rating and a typical
                // rating by age band.
                case "Ene4":
                    return "Ene4 - SAP Rating";


                case "Ene4a":
                    return "RdSAP / Typical Energy Efficiency Rating";


                case "Ene4aOption1":
                    return "RdSAP Energy Efficiency Rating";


                case "Ene4aOption2":
                    // "Table 5" is quoted text inside the label. No table is looked up here.
                    return "Typical Rating According to Age Band (Table 5)";


                case "Ene5":
                    return "Ene5 - Drying Space";


                case "Ene5a":
                    return "Space for Drying Clothes in a Secure Environment";


                case "Ene6":
                    return "Ene6 - External Lighting";


                // The label ends with a space after 'Strip Lights'. That space is part of the
                // returned string, so an exact comparison against the text without it fails.
                case "Ene6a":
                    return
                        "Specifically designed to accommodate only Compact Fluorescent Lamps, Luminaires or Strip Lights ";


                case "Ene6b":
                    return "Security and Safety Light Fittings designed for Energy Efficiency and Adequately Controlled";


                // Each of the seven sections (Man, Ene, Tra, Pol, Wat, Hea and Was) has its own
                // Total case. The bare 'Total' near the end is a separate case.
                case "EneTotal":
                    return "Total Energy Credits";


                case "Tra1":
                    return "Tra1 - Access to Transport";


                // Transport options come in two sets, urban and rural. Which set applies depends
                // on the rural flag, and every option is labelled here whichever set applies.
                case "Tra1IsRural":
                    return "In a Rural Location";


                // Urban transport has two options and rural transport has four. Rural Option2 is a
                // community bus rather than a distance band, so within the rural set the option
                // number does not follow distance (500m is Option1, 1000m is Option3).
                case "Tra1UrbanOption1":
                    return "Within 500m of a 15min Peak and Half hourly Off-Peak Service";


                case "Tra1UrbanOption2":
                    return "Within 1000m of a 30min Peak and Hourly Off-Peak Service";


                case "Tra1RuralOption1":
                    return "Within 500m of an Hourly Service";


                case "Tra1RuralOption2":
                    return "A Community Bus Service is in place";


                case "Tra1RuralOption3":
                    return "Within 1000m of an Hourly Service";


                case "Tra1RuralOption4":
                    return "Authority has tried to Arrange a Transport System where None Exists";


                case "TraTotal":
                    return "Total Transport Credits";


                case "Pol1":
                    return "Pol1 - Zero Emission Energy Source";


                case "Pol1a":
                    return "Property Supplied by a Zero Emission Energy Source";


                // Pol1 is the only pollution section. Its one sub-item has two options: renewable
                // generation, or supply through an energy services company.
                case "Pol1aOption1":
                    return "Supplied by Renewable Energy Generation Source(s)";


                case "Pol1aOption2":
                    return
                        "Owned by an Energy Services Company that supplies tenants with Energy Generated only from Renewable Source(s)";


                case "PolTotal":
                    return "Total Pollution Credits";


                // Wat1 has nine sub-items, a to i, more than any other section. Only Wat1c has
                // options, and it has three.
                case "Wat1":
                    return "Wat1 - Internal Water Use";


                case "Wat1a":
                    return "Toilet Flush no more than 6 Litres";


                case "Wat1b":
                    return "Composting Toilets";


                case "Wat1c":
                    return "Taps are Efficient";


                case "Wat1cOption1":
                    return "Taps have Flow Regulators";


                case "Wat1cOption2":
                    return "Aerating Taps";


                case "Wat1cOption3":
                    return "Auto Shut off Taps";


                case "Wat1d":
                    return "Shower Flow Rate no more than 9 litres/min";


                case "Wat1e":
                    return "Standard or Small Bath";


                case "Wat1f":
                    return "'Best Practice' Washing Machine";


                case "Wat1g":
                    return "'Best Practice' Dishwasher";


                case "Wat1h":
                    return "Grey Water Recycling";


                case "Wat1i":
                    return "Mains Water Meter";


                case "Wat2":
                    return "Wat2 - External Water Use";


                case "Wat2a":
                    return
                        "System to Collect Rain Water for use in Watering Gardens and Landscaped Areas";


                case "WatTotal":
                    return "Total Water Credits";


                case "Hea1":
                    return "Hea1 - External Private Space";


                case "Hea1a":
                    return "Outside Space that is at least Partially Private";


                case "Hea2":
                    return "Hea2 - Internal Private Space";


                // This label ends with a full stop, which no other label in this method has. An
                // exact comparison must include it.
                case "Hea2a":
                    return
                        "Space for Occupants to set up a Home Office, or have Access to Internet and Email in a Quiet Area.";


                case "Hea3":
                    return "Hea3 - Controlled Ventilation";


                case "Hea3a":
                    return "Adequate, Controllable Ventilation is in place";


                case "Hea3aOption1":
                    return "Trickle Vents to All Windows";


                case "Hea3aOption2":
                    return
                        "Passive Stack Ventilation to Kitchen, Bathroom and any Utility Area";


                case "Hea3aOption3":
                    return
                        "Mechanical Ventilation to Kitchen, Bathroom and any Utility Area";


                case "Hea3aOption4":
                    return "Positive Ventilation";


                case "HeaTotal":
                    return "Total Health and Well Being Credits";


                case "Was1":
                    return "Was1 - Reduction of Maintenance Waste";


                case "Was1a":
                    return "Recycle Timber, Bricks/Blocks and Tiles";


                case "Was1b":
                    return "Recycle Glass";


                case "Was1c":
                    return "Recycle Baths and Ceramic Bathroom Furniture";


                case "Was1d":
                    return "Recycle Copper, Cast Iron and Lead";


                case "Was2":
                    return "Was2 - Domestic Recycling Facilities";


                case "Was2a":
                    return "Recyclable Waste Collection";


                // Was2aOption2 repeats the whole text of Option1 and adds the collection-service
                // condition after an 'AND' block. A prefix match on Option1's text would therefore
                // also match Option2.
                case "Was2aOption1":
                    return
                        "Bins or Bags are Supplied to Households for the separate collection of Recyclable Waste";


                case "Was2aOption2":
                    // This label and the one for "Was3a" contain embedded CRLF pairs, so they
                    // render over several lines. Any cell or header that shows them must allow
                    // wrapping or a taller row.
                    return
                        "Bins or Bags are Supplied to Households for the separate collection of Recyclable Waste\r\n\r\nAND\r\n\r\nThere is a Private or Local Authority collection service for Recyclable Waste";


                case "Was3":
                    return "Was3 - Safe Disposal of Appliances which Contain Ozone Depleting Substances";


                case "Was3a":
                    return
                        "A system is in place for the Collection and Safe Disposal of old Fridges and Freezers\r\n\r\nAND\r\n\r\nAll residents have receive the DEFRA Information Leaflet on how to dispose of old Fridges";


                case "WasTotal":
                    return "Total Waste Credits";


                // The bare name 'Total' is a case of its own, separate from the seven section
                // totals above. In the decent-homes mapping the similar 'TotalCost' reads 'Total
                // Cost' instead.
                case "Total":
                    return "Total Credits";


                #endregion

                // Names outside the list come back unchanged. This includes a section code with no
                // case here, such as 'Man5', or a lower-case 'man1'. It matches the decent-homes
                // default.
                default:
                    return Fieldname;
            }
        }

        /// <summary>
        /// Labels the two columns of the environmental attribute list in the same way as the
        /// decent-homes version, but with a different prefix. Every other name is returned
        /// unchanged.
        /// </summary>
        private string GetEcohomesAttributeListHumanDescription(string Fieldname)
        {
            switch (Fieldname)
            {
                // This is kept in step with the decent-homes attribute-list mapping: the same two
                // input names, with 'Ec' in place of 'DH'. To keep the headers parallel, a third
                // column added to one list needs adding to both methods.
                case "Category":
                    return "Ec Criteria";
                case "Attribute":
                    return "Ec Requirement";
                default:
                    return Fieldname;
            }
        }

        #endregion

        #endregion
    }
}
