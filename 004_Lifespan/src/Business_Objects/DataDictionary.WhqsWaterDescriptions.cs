/*
 * Turns stored field names into the labels shown for them, with one private lookup per table: the
 * housing-quality survey, its attribute list, and four water-safety tables covering assessments,
 * samples, remedial measures and assessment events. Each lookup is a single string switch. It
 * returns a fixed literal for a known name and hands any other name back unchanged, so it does not
 * throw for an unrecognised column. The methods keep no state and none calls another, so they can
 * be called in any order, any number of times, with the same result. Because each table has its
 * own method, the same field name can get a different label depending on which method is asked, as
 * Cost and PropertyCode show.
 */
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Windows.Forms;
using System.Drawing.Printing;

using Lifespan.Business_Objects;

namespace Lifespan.Business_Objects
{
  #region DataDictionary

  public partial class DataDictionary
  {
    /// <summary>
    /// Maps a stored field name from the housing-quality compliance survey to the label shown on
    /// screens and in reports. Each criterion item appears up to four times: the bare code, the
    /// Cost variant, the Override variant and the Class variant. All four must carry the same
    /// wording so that one item reads the same in every column. If an item's text changes, update
    /// all four cases together, or reports will show different wording for the same item.
    /// </summary>
    private string GetWhqsHumanDescription(string Fieldname)
    {
      // The string switch compares names exactly, case included, so "r1_1cost" or "R1_1COST" falls
      // through to the default and is shown unchanged. Case order has no effect on the result. A
      // repeated case label will not compile, so adding a name that is already listed fails at
      // build time rather than silently shadowing the existing entry. A null name matches no case
      // and reaches the default, which returns the null as it came in.
      switch (Fieldname)
      {
        // Comments is returned as its own name, so the result equals what the default branch would
        // give, and dropping this case would not change the label. The assessment-event lookup
        // maps Comments to the same text, so the column reads alike in both tables.
        case "Comments":
          return "Comments";
        // The two dwelling-wide fields are labelled "Dwelling" plus a bracketed kind. They use the
        // same "(Compliant)" and "(Cost)" brackets as the per-criterion totals: R1Compliant gives
        // "Criteria 1 (Compliant)", where Compliant gives "Dwelling (Compliant)".
        case "Compliant":
          return "Dwelling (Compliant)";
        // The dwelling-level override is labelled as an action, "Make Dwelling Compliant", rather
        // than with the "(Override)" suffix the item overrides carry. Searching the labels for
        // "(Override)" will not find it.
        case "CompliantOverride":
          return "Make Dwelling Compliant";
        // The reason field gets the single word "Reason", which names nothing on its own. Read
        // alone in a report, it does not say which override it explains.
        case "CompliantOverrideReason":
          return "Reason";
        // Here Cost becomes "Dwelling (Cost)", while the remedial-measure lookup returns a plain
        // "Cost" for a field with the same name. The label depends on which method is asked, not
        // on the name alone.
        case "Cost":
          return "Dwelling (Cost)";
        // In this survey table PropertyCode is labelled with its own name. In the water-assessment
        // table the same field name gets an empty label instead, so a shared field can read
        // differently depending on which table it is shown from.
        case "PropertyCode":
          return "PropertyCode";
        // The bare criterion codes are labelled "(Obsolete)", while their Cost, Override and Class
        // variants keep the plain wording. A new item should follow the same pattern: the prefix
        // goes only on the bare code. For example, R1_1 gives "(Obsolete) Structurally Stable",
        // while R1_1Cost gives "Structurally Stable (Cost)".
        case "R1_1":
          return "(Obsolete) Structurally Stable";
        // Cases appear in ordinal string order rather than numeric order. "R1_10" sorts before
        // "R1_1Cost" because the digit '0' comes before the letter 'C'. So the entries for item 10
        // sit between item 1's bare code and its Cost case, and a search for an item's variants
        // has to look in both places.
        case "R1_10":
          return "(Obsolete) Other Components";
        case "R1_10Cost":
          return "Other Components (Cost)";
        // Matching is on the whole name, so R1_10Override never matches R1_1Override or any
        // shorter prefix. An item numbered 10 or above needs its own full set of cases.
        case "R1_10Override":
          return "Other Components (Override)";
        case "R1_1Cost":
          return "Structurally Stable (Cost)";
        case "R1_1Override":
          return "Structurally Stable (Override)";
        case "R1_2":
          return "(Obsolete) Free from Damp";
        case "R1_2Cost":
          return "Free from Damp (Cost)";
        case "R1_2Override":
          return "Free from Damp (Override)";
        case "R1_3":
          return "(Obsolete) Free from Disrepair";
        case "R1_3Cost":
          return "Free from Disrepair (Cost)";
        case "R1_3Override":
          return "Free from Disrepair (Override)";
        case "R1_4":
          return "(Obsolete) Walls";
        case "R1_4Cost":
          return "Walls (Cost)";
        case "R1_4Override":
          return "Walls (Override)";
        case "R1_5":
          return "(Obsolete) Roof Structure and Covering";
        case "R1_5Cost":
          return "Roof Structure and Covering (Cost)";
        case "R1_5Override":
          return "Roof Structure and Covering (Override)";
        case "R1_6":
          return "(Obsolete) Windows and Doors";
        case "R1_6Cost":
          return "Windows and Doors (Cost)";
        case "R1_6Override":
          return "Windows and Doors (Override)";
        case "R1_7":
          return "(Obsolete) Chimneys";
        case "R1_7Cost":
          return "Chimneys (Cost)";
        case "R1_7Override":
          return "Chimneys (Override)";
        case "R1_8":
          return "(Obsolete) Central Heating Boiler/Gas Fires";
        case "R1_8Cost":
          return "Central Heating Boiler/Gas Fires (Cost)";
        case "R1_8Override":
          return "Central Heating Boiler/Gas Fires (Override)";
        case "R1_9":
          return "(Obsolete) Electrics";
        case "R1_9Cost":
          return "Electrics (Cost)";
        case "R1_9Override":
          return "Electrics (Override)";
        // The criterion-level fields exist only as Compliant, Cost and NonCompliantAttributes. No
        // R1Override or R1Class case is listed, so such names reach the default and come back
        // unchanged. The same holds for R2 to R7.
        case "R1Compliant":
          return "Criteria 1 (Compliant)";
        // The criterion totals follow the "Criteria N (kind)" pattern; for R4Cost the label is
        // "Criteria 4 (Cost)". The number is written by hand into each literal, not taken from the
        // field name, so a new criterion needs its labels typed out in full.
        case "R1Cost":
          return "Criteria 1 (Cost)";
        // The per-criterion and total non-compliance counters keep their raw names as labels. The
        // same applies to TotalNonCompliantAttributes, TotalNonCompliantCategories and WHQSCode
        // further down.
        case "R1NonCompliantAttributes":
          return "R1NonCompliantAttributes";
        case "R2_1":
          return "(Obsolete) Staircase and Balustrading Safe";
        // Second-criterion items run past 9, so the same ordinal ordering applies. R2_10 to R2_17
        // and their variants sit between R2_1 and R2_1Cost.
        case "R2_10":
          return "(Obsolete) Do Rooms used for Sleeping have Escape Routes not passing through Another Room?";
        case "R2_10Cost":
          return "Do Rooms used for Sleeping have Escape Routes not passing through Another Room? (Cost)";
        case "R2_10Override":
          return "Do Rooms used for Sleeping have Escape Routes not passing through Another Room? (Override)";
        case "R2_11":
          return "(Obsolete) Mains Powered Smoke Detectors on Each Floor";
        case "R2_11Cost":
          return "Mains Powered Smoke Detectors on Each Floor (Cost)";
        case "R2_11Override":
          return "Mains Powered Smoke Detectors on Each Floor (Override)";
        case "R2_12":
          return "(Obsolete) Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping?";
        case "R2_12Cost":
          return "Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping? (Cost)";
        case "R2_12Override":
          return "Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping? (Override)";
        case "R2_13":
          // This item text is long and is repeated word for word in the Cost, Override and Class
          // cases. Keep all four copies in step whenever the wording changes.
          return "(Obsolete) Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law?";
        case "R2_13Cost":
          return "Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law? (Cost)";
        case "R2_13Override":
          return "Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law? (Override)";
        case "R2_14":
          return "(Obsolete) Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law?";
        case "R2_14Cost":
          return "Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law? (Cost)";
        case "R2_14Override":
          return "Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law? (Override)";
        case "R2_15":
          return "(Obsolete) Do External Doors and Windows give a Reasonable Level of Physical Security?";
        case "R2_15Cost":
          return "Do External Doors and Windows give a Reasonable Level of Physical Security? (Cost)";
        case "R2_15Override":
          return "Do External Doors and Windows give a Reasonable Level of Physical Security? (Override)";
        case "R2_16":
          // The label contains literal double-quote characters, written as \" inside the C#
          // literal. The Cost, Override and Class copies escape them the same way, so every
          // returned string holds the quotes themselves.
          return "(Obsolete) Dwelling Complies with Police Force \"Secured by Design\"";
        case "R2_16Cost":
          return "Dwelling Complies with Police Force \"Secured by Design\" (Cost)";
        case "R2_16Override":
          return "Dwelling Complies with Police Force \"Secured by Design\" (Override)";
        case "R2_17":
          return "(Obsolete) Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in";
        case "R2_17Cost":
          return "Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in (Cost)";
        case "R2_17Override":
          return "Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in (Override)";
        case "R2_1Cost":
          return "Staircase and Balustrading Safe (Cost)";
        case "R2_1Override":
          return "Staircase and Balustrading Safe (Override)";
        case "R2_2":
          return "(Obsolete) Adequate Space for Cooker, Refrigerator and Washing Machine";
        case "R2_2Cost":
          return "Adequate Space for Cooker, Refrigerator and Washing Machine (Cost)";
        case "R2_2Override":
          return "Adequate Space for Cooker, Refrigerator and Washing Machine (Override)";
        case "R2_3":
          return "(Obsolete) Sufficient, Safe Clear Space in Front for the Appliances";
        case "R2_3Cost":
          return "Sufficient, Safe Clear Space in Front for the Appliances (Cost)";
        case "R2_3Override":
          return "Sufficient, Safe Clear Space in Front for the Appliances (Override)";
        case "R2_4":
          return "(Obsolete) Work Surface Sufficient for Safe Food Preparation";
        case "R2_4Cost":
          return "Work Surface Sufficient for Safe Food Preparation (Cost)";
        case "R2_4Override":
          return "Work Surface Sufficient for Safe Food Preparation (Override)";
        case "R2_5":
          return "(Obsolete) Cupboard Storage Adequate and Convenient";
        case "R2_5Cost":
          return "Cupboard Storage Adequate and Convenient (Cost)";
        case "R2_5Override":
          return "Cupboard Storage Adequate and Convenient (Override)";
        case "R2_6":
          return "(Obsolete) Numbers of Convenient Power Sockets Sufficient";
        case "R2_6Cost":
          return "Numbers of Convenient Power Sockets Sufficient (Cost)";
        case "R2_6Override":
          return "Numbers of Convenient Power Sockets Sufficient (Override)";
        case "R2_7":
          return "(Obsolete) Is the Flooring in the Kitchen Safe and Suitable for use?";
        case "R2_7Cost":
          return "Is the Flooring in the Kitchen Safe and Suitable for use? (Cost)";
        case "R2_7Override":
          return "Is the Flooring in the Kitchen Safe and Suitable for use? (Override)";
        // The letter-suffixed items (R2_7a, and R3_10a further down) are separate fields and must
        // be matched as whole names. R2_7aCost is its own case, distinct from R2_7Cost. Any new
        // suffixed item needs all four variants listed explicitly, because nothing derives them
        // from the unsuffixed item.
        case "R2_7a":
          return "(Obsolete) Is the Flooring in the Bathroom Safe and Suitable for use?";
        case "R2_7aCost":
          return "Is the Flooring in the Bathroom Safe and Suitable for use? (Cost)";
        case "R2_7aOverride":
          return "Is the Flooring in the Bathroom Safe and Suitable for use? (Override)";
        case "R2_8":
          // The item text already holds a bracketed phrase, so its Cost and Override labels carry
          // two bracketed groups, for example "External Fire Escape (where applicable) (Cost)".
          // Only the final group marks the variant. R2_9 and R4_6 have the same shape.
          return "(Obsolete) External Fire Escape (where applicable)";
        case "R2_8Cost":
          return "External Fire Escape (where applicable) (Cost)";
        case "R2_8Override":
          return "External Fire Escape (where applicable) (Override)";
        case "R2_9":
          return "(Obsolete) Adequate Fire Alarm and Equipment (where applicable)";
        case "R2_9Cost":
          return "Adequate Fire Alarm and Equipment (where applicable) (Cost)";
        case "R2_9Override":
          return "Adequate Fire Alarm and Equipment (where applicable) (Override)";
        case "R2Compliant":
          return "Criteria 2 (Compliant)";
        case "R2Cost":
          return "Criteria 2 (Cost)";
        case "R2NonCompliantAttributes":
          return "R2NonCompliantAttributes";
        case "R3_1":
          return "(Obsolete) Heating System Heat the Dwelling to a Reasonable Level";
        // R3_10 and R3_10a both sort ahead of R3_1Cost for the same ordinal reason. R3_10a sits
        // after R3_10Override because the lower-case 'a' comes after the capital 'O'.
        case "R3_10":
          return "(Obsolete) Adequate Mechanical Extract Ventilation to the Kitchen";
        case "R3_10Cost":
          return "Adequate Mechanical Extract Ventilation to the Kitchen (Cost)";
        case "R3_10Override":
          return "Adequate Mechanical Extract Ventilation to the Kitchen (Override)";
        case "R3_10a":
          return "(Obsolete) Adequate Mechanical Extract Ventilation to the Bathroom";
        case "R3_10aCost":
          return "Adequate Mechanical Extract Ventilation to the Bathroom (Cost)";
        case "R3_10aOverride":
          return "Adequate Mechanical Extract Ventilation to the Bathroom (Override)";
        case "R3_1Cost":
          return "Heating System Heat the Dwelling to a Reasonable Level (Cost)";
        case "R3_1Override":
          return "Heating System Heat the Dwelling to a Reasonable Level (Override)";
        case "R3_2":
          return "(Obsolete) Heating System Reasonably Economical";
        case "R3_2Cost":
          return "Heating System Reasonably Economical (Cost)";
        case "R3_2Override":
          return "Heating System Reasonably Economical (Override)";
        case "R3_3":
          return "(Obsolete) Are External Doors and Windows Adequately Draught-Proofed?";
        case "R3_3Cost":
          return "Are External Doors and Windows Adequately Draught-Proofed? (Cost)";
        case "R3_3Override":
          return "Are External Doors and Windows Adequately Draught-Proofed? (Override)";
        case "R3_4":
          return "(Obsolete) Living Room Separated from the Main Entrance Door";
        case "R3_4Cost":
          return "Living Room Separated from the Main Entrance Door (Cost)";
        case "R3_4Override":
          return "Living Room Separated from the Main Entrance Door (Override)";
        case "R3_5":
          return "(Obsolete) Hot Water Tank Effectively Insulated";
        case "R3_5Cost":
          return "Hot Water Tank Effectively Insulated (Cost)";
        case "R3_5Override":
          return "Hot Water Tank Effectively Insulated (Override)";
        case "R3_6":
          return "(Obsolete) At Least 200mm of Insulation in the Loft";
        case "R3_6Cost":
          return "At Least 200mm of Insulation in the Loft (Cost)";
        case "R3_6Override":
          return "At Least 200mm of Insulation in the Loft (Override)";
        case "R3_7":
          return "(Obsolete) All Pipes and Tanks in the Roof Space Lagged";
        case "R3_7Cost":
          return "All Pipes and Tanks in the Roof Space Lagged (Cost)";
        case "R3_7Override":
          return "All Pipes and Tanks in the Roof Space Lagged (Override)";
        case "R3_8":
          return "(Obsolete) Thermal Performance of External Walls Adequate to Avoid Likelihood of Condensation";
        case "R3_8Cost":
          return "Thermal Performance of External Walls Adequate to Avoid Likelihood of Condensation (Cost)";
        case "R3_8Override":
          return "Thermal Performance of External Walls Adequate to Avoid Likelihood of Condensation (Override)";
        case "R3_9":
          return "(Obsolete) Windows Have Trickle Ventilation";
        case "R3_9Cost":
          return "Windows Have Trickle Ventilation (Cost)";
        case "R3_9Override":
          return "Windows Have Trickle Ventilation (Override)";
        // R3_SAP breaks the pattern. Its bare code has no "(Obsolete)" prefix, and no Cost or
        // Override case exists for it, so names such as R3_SAPCost are shown unchanged. Only
        // R3_SAPClass below repeats the same wording.
        case "R3_SAP":
          return "Dwelling Achieves the Minimum SAP Rating";
        case "R3Compliant":
          return "Criteria 3 (Compliant)";
        case "R3Cost":
          return "Criteria 3 (Cost)";
        case "R3NonCompliantAttributes":
          return "R3NonCompliantAttributes";
        // R4_1 opens the fourth criterion. R4_10 and R4_11, with their variants, come straight
        // after it in ordinal order, before R4_1Cost.
        case "R4_1":
          return "(Obsolete) Kitchen 15 Years Old or Less";
        // R4_10 is the one numbered item whose bare code carries no "(Obsolete)" prefix. Its bare,
        // Cost and Override labels therefore differ only by suffix, and the bare label is the same
        // text as R4_10Class.
        case "R4_10":
          return "Both Shower and Bath Present";
        case "R4_10Cost":
          return "Both Shower and Bath Present (Cost)";
        case "R4_10Override":
          return "Both Shower and Bath Present (Override)";
        case "R4_11":
          return "(Obsolete) Bathroom and WC Facilities Sufficient and Conveniently Located";
        case "R4_11Cost":
          return "Bathroom and WC Facilities Sufficient and Conveniently Located (Cost)";
        case "R4_11Override":
          return "Bathroom and WC Facilities Sufficient and Conveniently Located (Override)";
        case "R4_1Cost":
          return "Kitchen 15 Years Old or Less (Cost)";
        case "R4_1Override":
          return "Kitchen 15 Years Old or Less (Override)";
        case "R4_2":
          return "(Obsolete) Kitchen in Good Condition";
        case "R4_2Cost":
          return "Kitchen in Good Condition (Cost)";
        case "R4_2Override":
          return "Kitchen in Good Condition (Override)";
        case "R4_3":
          return "(Obsolete) Kitchen Designed in Accordance with WHQS Minimum Requirements";
        case "R4_3Cost":
          return "Kitchen Designed in Accordance with WHQS Minimum Requirements (Cost)";
        case "R4_3Override":
          return "Kitchen Designed in Accordance with WHQS Minimum Requirements (Override)";
        case "R4_4":
          return "(Obsolete) Adequate Facilities for Washing, Drying and Airing Clothes";
        case "R4_4Cost":
          return "Adequate Facilities for Washing, Drying and Airing Clothes (Cost)";
        case "R4_4Override":
          return "Adequate Facilities for Washing, Drying and Airing Clothes (Override)";
        case "R4_5":
          return "(Obsolete) Space, Plumbing and Power for a Washing Machine";
        case "R4_5Cost":
          return "Space, Plumbing and Power for a Washing Machine (Cost)";
        case "R4_5Override":
          return "Space, Plumbing and Power for a Washing Machine (Override)";
        case "R4_6":
          return "(Obsolete) Space, Power and External Venting for a Tumble Dryer (in absence of External Clothes Line)";
        case "R4_6Cost":
          return "Space, Power and External Venting for a Tumble Dryer (in absence of External Clothes Line) (Cost)";
        case "R4_6Override":
          return "Space, Power and External Venting for a Tumble Dryer (in absence of External Clothes Line) (Override)";
        case "R4_7":
          return "(Obsolete) Heated Airing Cupboard with Sufficient Shelving";
        case "R4_7Cost":
          return "Heated Airing Cupboard with Sufficient Shelving (Cost)";
        case "R4_7Override":
          return "Heated Airing Cupboard with Sufficient Shelving (Override)";
        case "R4_8":
          return "(Obsolete) Bathroom and WC Facilities 25 Years Old or Less";
        case "R4_8Cost":
          return "Bathroom and WC Facilities 25 Years Old or Less (Cost)";
        case "R4_8Override":
          return "Bathroom and WC Facilities 25 Years Old or Less (Override)";
        case "R4_9":
          return "(Obsolete) Bathroom and WC Facilities in Good Condition";
        case "R4_9Cost":
          return "Bathroom and WC Facilities in Good Condition (Cost)";
        case "R4_9Override":
          return "Bathroom and WC Facilities in Good Condition (Override)";
        case "R4Compliant":
          return "Criteria 4 (Compliant)";
        case "R4Cost":
          return "Criteria 4 (Cost)";
        case "R4NonCompliantAttributes":
          return "R4NonCompliantAttributes";
        // The fifth criterion lists a single item, R5_1, with its Cost, Override and Class cases.
        // It sits next to the same three criterion-level fields the other criteria have.
        case "R5_1":
          return "(Obsolete) Dwelling Fairly, Efficiently and Well Managed";
        case "R5_1Cost":
          return "Dwelling Fairly, Efficiently and Well Managed (Cost)";
        case "R5_1Override":
          return "Dwelling Fairly, Efficiently and Well Managed (Override)";
        case "R5Compliant":
          return "Criteria 5 (Compliant)";
        case "R5Cost":
          return "Criteria 5 (Cost)";
        case "R5NonCompliantAttributes":
          return "R5NonCompliantAttributes";
        case "R6_1":
          // The sixth and seventh criteria have no item numbered 10 or above. Here, every item's
          // Cost and Override cases sit directly after its bare code.
          return "(Obsolete) Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children";
        case "R6_1Cost":
          return "Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children (Cost)";
        case "R6_1Override":
          return "Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children (Override)";
        case "R6_2":
          return "(Obsolete) Soft and Hard Landscaping with Planting in Protected Areas";
        case "R6_2Cost":
          return "Soft and Hard Landscaping with Planting in Protected Areas (Cost)";
        case "R6_2Override":
          return "Soft and Hard Landscaping with Planting in Protected Areas (Override)";
        case "R6_3":
          return "(Obsolete) Adequate Street Lighting";
        case "R6_3Cost":
          return "Adequate Street Lighting (Cost)";
        case "R6_3Override":
          return "Adequate Street Lighting (Override)";
        case "R6_4":
          return "(Obsolete) Adequate and Safe Play Space for Young Children";
        case "R6_4Cost":
          return "Adequate and Safe Play Space for Young Children (Cost)";
        case "R6_4Override":
          return "Adequate and Safe Play Space for Young Children (Override)";
        case "R6_5":
          return "(Obsolete) Adequate, Practical and Maintainable Communal Areas";
        case "R6_5Cost":
          return "Adequate, Practical and Maintainable Communal Areas (Cost)";
        case "R6_5Override":
          return "Adequate, Practical and Maintainable Communal Areas (Override)";
        case "R6_6":
          return "(Obsolete) Dwellings Clearly Identifiable and with Definable Boundaries";
        case "R6_6Cost":
          return "Dwellings Clearly Identifiable and with Definable Boundaries (Cost)";
        case "R6_6Override":
          return "Dwellings Clearly Identifiable and with Definable Boundaries (Override)";
        case "R6_7":
          return "(Obsolete) Utility Services Practically Located and Well Identified";
        case "R6_7Cost":
          return "Utility Services Practically Located and Well Identified (Cost)";
        case "R6_7Override":
          return "Utility Services Practically Located and Well Identified (Override)";
        case "R6_8":
          return "(Obsolete) Adequate and Practically Located Car Parking Clearly Visible to Residents";
        case "R6_8Cost":
          return "Adequate and Practically Located Car Parking Clearly Visible to Residents (Cost)";
        case "R6_8Override":
          return "Adequate and Practically Located Car Parking Clearly Visible to Residents (Override)";
        case "R6Compliant":
          return "Criteria 6 (Compliant)";
        case "R6Cost":
          return "Criteria 6 (Cost)";
        case "R6NonCompliantAttributes":
          return "R6NonCompliantAttributes";
        case "R7_1":
          return "(Obsolete) Dwelling Provides Sufficient Space for Everyday Living";
        case "R7_1Cost":
          return "Dwelling Provides Sufficient Space for Everyday Living (Cost)";
        case "R7_1Override":
          return "Dwelling Provides Sufficient Space for Everyday Living (Override)";
        case "R7_2":
          return "(Obsolete) Living Rooms Large Enough for the Nominal Occupancy";
        case "R7_2Cost":
          return "Living Rooms Large Enough for the Nominal Occupancy (Cost)";
        case "R7_2Override":
          return "Living Rooms Large Enough for the Nominal Occupancy (Override)";
        case "R7_3":
          return "(Obsolete) Bedrooms Large Enough for the Nominal Occupancy";
        case "R7_3Cost":
          return "Bedrooms Large Enough for the Nominal Occupancy (Cost)";
        case "R7_3Override":
          return "Bedrooms Large Enough for the Nominal Occupancy (Override)";
        case "R7_4":
          return "(Obsolete) Internal and External General Storage Space Adequate";
        case "R7_4Cost":
          return "Internal and External General Storage Space Adequate (Cost)";
        case "R7_4Override":
          return "Internal and External General Storage Space Adequate (Override)";
        case "R7_5":
          return "(Obsolete) Dwelling Layout Meet the Special Cultural Needs of the Residents";
        case "R7_5Cost":
          return "Dwelling Layout Meet the Special Cultural Needs of the Residents (Cost)";
        case "R7_5Override":
          return "Dwelling Layout Meet the Special Cultural Needs of the Residents (Override)";
        case "R7_6":
          return "(Obsolete) Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents";
        case "R7_6Cost":
          return "Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents (Cost)";
        case "R7_6Override":
          return "Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents (Override)";
        case "R7_7":
          return "(Obsolete) Dwelling Meets Lifetime Homes Standards";
        case "R7_7Cost":
          return "Dwelling Meets Lifetime Homes Standards (Cost)";
        case "R7_7Override":
          return "Dwelling Meets Lifetime Homes Standards (Override)";
        case "R7_8":
          // "10m2" is plain text in the label, and nothing here formats the unit. Any change to
          // how it is written has to be typed into all four copies of this item.
          return "(Obsolete) Level Area No Smaller than 10m2 Directly Accessible from the House";
        case "R7_8Cost":
          return "Level Area No Smaller than 10m2 Directly Accessible from the House (Cost)";
        case "R7_8Override":
          return "Level Area No Smaller than 10m2 Directly Accessible from the House (Override)";
        case "R7_9":
          return "(Obsolete) Paved Access to the Drying Line and Any Garden Gate";
        case "R7_9Cost":
          return "Paved Access to the Drying Line and Any Garden Gate (Cost)";
        case "R7_9Override":
          return "Paved Access to the Drying Line and Any Garden Gate (Override)";
        case "R7Compliant":
          return "Criteria 7 (Compliant)";
        case "R7Cost":
          return "Criteria 7 (Cost)";
        case "R7NonCompliantAttributes":
          return "R7NonCompliantAttributes";
        // The stored name SurveyDate is shown as "Assessment Date". This matches the label the
        // water-assessment table gives its AssessmentDate field.
        case "SurveyDate":
          return "Assessment Date";
        case "TotalNonCompliantAttributes":
          return "TotalNonCompliantAttributes";
        case "TotalNonCompliantCategories":
          return "TotalNonCompliantCategories";
        // Updated, like Comments, returns its own name and so gives the same result as the default
        // branch.
        case "Updated":
          return "Updated";
        case "WHQSCode":
          return "WHQSCode";
        case "SurveyorName":
          // SurveyorName maps to "Surveyor Name" here and in the water-assessment and
          // assessment-event lookups. Unlike PropertyCode, this field reads the same across those
          // tables.
          return "Surveyor Name";
        // The Class variants return the plain item text with no "(Obsolete)" prefix and no
        // bracketed suffix. R1_1Class gives "Structurally Stable", which matches the Cost label
        // once its " (Cost)" suffix is removed. Keep these strings identical to the item text used
        // in the Cost and Override cases above.
        case "R1_1Class":
          return "Structurally Stable";
        case "R1_2Class":
          return "Free from Damp";
        case "R1_3Class":
          return "Free from Disrepair";
        case "R1_4Class":
          return "Walls";
        case "R1_5Class":
          return "Roof Structure and Covering";
        case "R1_6Class":
          return "Windows and Doors";
        case "R1_7Class":
          return "Chimneys";
        case "R1_8Class":
          return "Central Heating Boiler/Gas Fires";
        case "R1_9Class":
          return "Electrics";
        // The Class cases run in numeric order, R1_1Class to R1_9Class and then R1_10Class, unlike
        // the ordinal order above. Order has no effect on matching, but an item's Class label is
        // found in this block rather than next to its other variants.
        case "R1_10Class":
          return "Other Components";
        case "R2_1Class":
          return "Staircase and Balustrading Safe";
        case "R2_2Class":
          return "Adequate Space for Cooker, Refrigerator and Washing Machine";
        case "R2_3Class":
          return "Sufficient, Safe Clear Space in Front for the Appliances";
        case "R2_4Class":
          return "Work Surface Sufficient for Safe Food Preparation";
        case "R2_5Class":
          return "Cupboard Storage Adequate and Convenient";
        case "R2_6Class":
          return "Numbers of Convenient Power Sockets Sufficient";
        case "R2_7Class":
          return "Is the Flooring in the Kitchen Safe and Suitable for use?";
        case "R2_7aClass":
          return "Is the Flooring in the Bathroom Safe and Suitable for use?";
        case "R2_8Class":
          return "External Fire Escape (where applicable)";
        case "R2_9Class":
          return "Adequate Fire Alarm and Equipment (where applicable)";
        case "R2_10Class":
          return "Do Rooms used for Sleeping have Escape Routes not passing through Another Room?";
        case "R2_11Class":
          return "Mains Powered Smoke Detectors on Each Floor";
        case "R2_12Class":
          return "Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping?";
        case "R2_13Class":
          return "Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law?";
        case "R2_14Class":
          return "Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law?";
        case "R2_15Class":
          return "Do External Doors and Windows give a Reasonable Level of Physical Security?";
        case "R2_16Class":
          return "Dwelling Complies with Police Force \"Secured by Design\"";
        case "R2_17Class":
          return "Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in";
        case "R3_1Class":
          return "Heating System Heat the Dwelling to a Reasonable Level";
        case "R3_2Class":
          return "Heating System Reasonably Economical";
        case "R3_3Class":
          return "Are External Doors and Windows Adequately Draught-Proofed?";
        case "R3_4Class":
          return "Living Room Separated from the Main Entrance Door";
        case "R3_5Class":
          return "Hot Water Tank Effectively Insulated";
        case "R3_6Class":
          return "At Least 200mm of Insulation in the Loft";
        case "R3_7Class":
          return "All Pipes and Tanks in the Roof Space Lagged";
        case "R3_8Class":
          return "Thermal Performance of External Walls Adequate to Avoid Likelihood of Condensation";
        case "R3_9Class":
          return "Windows Have Trickle Ventilation";
        case "R3_10Class":
          return "Adequate Mechanical Extract Ventilation to the Kitchen";
        case "R3_10aClass":
          return "Adequate Mechanical Extract Ventilation to the Bathroom";
        case "R3_SAPClass":
          return "Dwelling Achieves the Minimum SAP Rating";
        case "R4_1Class":
          return "Kitchen 15 Years Old or Less";
        case "R4_2Class":
          return "Kitchen in Good Condition";
        case "R4_3Class":
          return "Kitchen Designed in Accordance with WHQS Minimum Requirements";
        case "R4_4Class":
          return "Adequate Facilities for Washing, Drying and Airing Clothes";
        case "R4_5Class":
          return "Space, Plumbing and Power for a Washing Machine";
        case "R4_6Class":
          return "Space, Power and External Venting for a Tumble Dryer (in absence of External Clothes Line)";
        case "R4_7Class":
          return "Heated Airing Cupboard with Sufficient Shelving";
        case "R4_8Class":
          return "Bathroom and WC Facilities 25 Years Old or Less";
        case "R4_9Class":
          return "Bathroom and WC Facilities in Good Condition";
        case "R4_10Class":
          return "Both Shower and Bath Present";
        case "R4_11Class":
          return "Bathroom and WC Facilities Sufficient and Conveniently Located";
        case "R5_1Class":
          return "Dwelling Fairly, Efficiently and Well Managed";
        case "R6_1Class":
          return "Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children";
        case "R6_2Class":
          return "Soft and Hard Landscaping with Planting in Protected Areas";
        case "R6_3Class":
          return "Adequate Street Lighting";
        case "R6_4Class":
          return "Adequate and Safe Play Space for Young Children";
        case "R6_5Class":
          return "Adequate, Practical and Maintainable Communal Areas";
        case "R6_6Class":
          return "Dwellings Clearly Identifiable and with Definable Boundaries";
        case "R6_7Class":
          return "Utility Services Practically Located and Well Identified";
        case "R6_8Class":
          return "Adequate and Practically Located Car Parking Clearly Visible to Residents";
        case "R7_1Class":
          return "Dwelling Provides Sufficient Space for Everyday Living";
        case "R7_2Class":
          return "Living Rooms Large Enough for the Nominal Occupancy";
        case "R7_3Class":
          return "Bedrooms Large Enough for the Nominal Occupancy";
        case "R7_4Class":
          return "Internal and External General Storage Space Adequate";
        case "R7_5Class":
          return "Dwelling Layout Meet the Special Cultural Needs of the Residents";
        case "R7_6Class":
          return "Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents";
        case "R7_7Class":
          return "Dwelling Meets Lifetime Homes Standards";
        case "R7_8Class":
          return "Level Area No Smaller than 10m2 Directly Accessible from the House";
        case "R7_9Class":
          return "Paved Access to the Drying Line and Any Garden Gate";
        // Unknown names come back unchanged, so a new column shows its raw field name until a case
        // is added here. That is also why some entries below return their own name: they are
        // listed but keep the raw name on purpose.
        default:
          return Fieldname;
      }
    }

    /// <summary>
    /// Labels for the attribute-list table. Only these four names are renamed; every other field is
    /// shown as stored.
    /// </summary>
    private string GetWHQSAttributeListHumanDescription(string Fieldname)
    {
      // Matching here is also exact and case-sensitive, so "category" or "CATEGORY" comes back
      // unchanged rather than as "WH Criteria".
      switch (Fieldname)
      {
        // The four renamed fields all gain a "WH" prefix, and every name containing "Attribute" is
        // shown with "Requirement", so PrimaryAttribute becomes "WH Primary Requirement". Category
        // is labelled "WH Criteria", the same word the survey lookup uses in labels such as
        // "Criteria 1 (Compliant)".
        case "Category":
          return "WH Criteria";
        case "Attribute":
          return "WH Requirement";
        case "PrimaryAttribute":
          return "WH Primary Requirement";
        case "SecondaryAttribute":
          return "WH Secondary Requirement";
        // Every other attribute-list field, including any key or code column, is shown under its
        // stored name. Unlike the water tables, nothing here maps to an empty label.
        default:
          return Fieldname;
      }
    }

    /// <summary>
    /// Labels for the water-safety assessment table. The key and link fields return an empty string
    /// rather than their own name, which sets them apart from the default case, where an unknown
    /// name comes back unchanged.
    /// </summary>
    private string GetWaterAssessmentHumanDescription(string Fieldname)
    {
      // A null name reaches the default and comes back as null, while the key fields below return
      // a non-null empty string. The two outcomes can therefore be told apart by whatever reads
      // the label.
      switch (Fieldname)
      {
        // The assessment's own code and its PropertyCode link both map to an empty label, not to
        // the raw field name.
        case "WaterAssessmentCode":
          return "";
        case "PropertyCode":
          return "";
        // Multi-word names are split at each capital letter, and the capitals are kept.
        // SummaryOfResults gives "Summary Of Results", with a capital "Of", and SummaryOfMeasures
        // follows the same rule.
        case "SummaryOfResults":
          return "Summary Of Results";
        case "SummaryOfMeasures":
          return "Summary Of Measures";
        case "SurveyorName":
          return "Surveyor Name";
        // AssessmentDate gets "Assessment Date", the same label the survey lookup gives
        // SurveyDate. The two tables' date columns share a heading even though their field names
        // differ.
        case "AssessmentDate":
          return "Assessment Date";
        // The two filename fields only gain a space before "Filename". CertificateFilename gives
        // "Certificate Filename" and PlanFilename gives "Plan Filename", keeping "Filename" as one
        // word.
        case "CertificateFilename":
          return "Certificate Filename";
        case "PlanFilename":
          return "Plan Filename";
        // Any other assessment field, such as a newly added column, is shown under its stored name
        // until a case is added here.
        default:
          return Fieldname;
      }
    }

    /// <summary>
    /// Labels for the water-sample table. The sample code and its parent assessment code get empty
    /// labels, the same way the assessment table treats its key fields.
    /// </summary>
    private string GetWaterSampleHumanDescription(string Fieldname)
    {
      switch (Fieldname)
      {
        // Each of the four water-table lookups maps WaterAssessmentCode to an empty string. Each
        // also empties its own code field, here WaterSampleCode.
        case "WaterSampleCode":
          return "";
        case "WaterAssessmentCode":
          return "";
        // Source, Floor and Location return their own names, the same result the default branch
        // would give. Location gets the same text in the remedial-measure lookup.
        case "Source":
          return "Source";
        case "Floor":
          return "Floor";
        case "Location":
          return "Location";
        // The boolean flags drop their "is" prefix in the label. For example, isEcoliDetected is
        // shown as "Ecoli Detected".
        case "isColiformsDetected":
          return "Coliforms Detected";
        case "isEcoliDetected":
          return "Ecoli Detected";
        case "isLegionellaDetected":
          return "Legionella Detected";
        // Other sample fields, including any detection flag not listed above, keep their stored
        // names. A new flag starting with "is" would show that prefix until it gets its own case.
        default:
          return Fieldname;
      }
    }

    /// <summary>
    /// Labels for the remedial-measure table. The key fields and the isCostOverridden flag get
    /// empty labels, while Cost keeps a visible label.
    /// </summary>
    private string GetWaterMeasureHumanDescription(string Fieldname)
    {
      switch (Fieldname)
      {
        // The measure's own code and its parent assessment code both map to an empty label,
        // matching the sample and event lookups.
        case "WaterMeasureCode":
          return "";
        case "WaterAssessmentCode":
          return "";
        case "Description":
          return "Description";
        // DescriptionGroup becomes "Description Group" while Description keeps its name, so the
        // two columns stay distinct.
        case "DescriptionGroup":
          return "Description Group";
        // Priority and Quantity return their own names and so match what the default branch would
        // give.
        case "Priority":
          return "Priority";
        case "Quantity":
          return "Quantity";
        // This flag gets an empty label rather than its raw name, unlike an unknown field, which
        // would be shown as stored.
        case "isCostOverridden":
          return "";
        // Cost keeps a visible label here, even though the isCostOverridden flag just above is
        // given an empty one. The survey lookup turns a field of the same name into "Dwelling
        // (Cost)".
        case "Cost":
          return "Cost";
        case "Location":
          return "Location";
        default:
          return Fieldname;
      }
    }

    /// <summary>
    /// Labels for the assessment-event table. Its two code fields get empty labels, following the
    /// other water tables; the remaining names only gain spaces.
    /// </summary>
    private string GetWaterAssessmentEventHumanDescription(string Fieldname)
    {
      switch (Fieldname)
      {
        // The event's own code and its parent assessment code both get empty labels, as in the
        // other three water lookups.
        case "WaterAssessmentEventCode":
          return "";
        case "WaterAssessmentCode":
          return "";
        // The remaining event fields are split at capitals. ConsultantName gives "Consultant
        // Name", in the same form as SurveyorName just below.
        case "ConsultantName":
          return "Consultant Name";
        case "SurveyorName":
          return "Surveyor Name";
        // EventDate and ReviewDate become "Event Date" and "Review Date". This is the same "...
        // Date" form the assessment lookup gives AssessmentDate.
        case "EventDate":
          return "Event Date";
        case "ReviewDate":
          return "Review Date";
        // Comments returns its own name, which matches both the default branch and the survey
        // lookup's label for its Comments field.
        case "Comments":
          return "Comments";
        // Anything else, including a name that differs only in case from one listed above, is
        // returned as stored.
        default:
          return Fieldname;
      }
    }
  }
  #endregion
}
