/*
 * Maps survey modules and their columns to lookup metadata, and builds the list of fields that
 * describes each module. GetPrimaryTableName and GetPrimaryFieldName classify a foreign-key column
 * through a chain of module-specific predicates (location hierarchy, schedule of rates, fire
 * lookups, contractors). They then read the looked-up table and its description column from
 * matching switch tables, so each predicate's name list must agree with the switches it guards.
 * SurveyModuleItem wraps one LifespanDataSets value and translates it into a readable name, a
 * database table name and a cardinality flag. Its GetFields either builds fixed grouping fields
 * for the four attribute-list modules, or reads a table's column schema from SQL Server and
 * attaches foreign-key relationships from the DataDictionary. Fields are kept in _list only after
 * PreferredList has been read; the other accessors rebuild them on every call.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Data;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// The main DataDictionary class which stores all the meta data about where our data is stored in the database
    /// </summary>
    public partial class DataDictionary
    {
        /// <summary>
        /// Returns, based on the given parameters, the Primary Table (the looked up table)
        /// Eg: Dec Home (Foreign Key) is looking up 'Lookup - Decent Home'.  'Lookup - Decent Home' is
        /// the Primary Table and would therefore get returned.
        /// </summary>
        /// <param name="SurveyModule"></param>
        /// <param name="ForeignKeyField"></param>
        /// <returns></returns>
        public string GetPrimaryTableName(LifespanDataSets SurveyModule, string ForeignKeyField)
        {
            // The checks run in a fixed order and the first match wins. The category predicates do
            // not share field names, so a column can match only one of them. Example:
            // (PropertyAddress, "EstateCode") passes the location check and returns "Surveys -
            // Estates"; (PlannedMaintenance, "RatesTypeCode") fails it, passes the
            // schedule-of-rates check and returns "Lookup - Rates Types".
            if (IsLocationHierarchyField(SurveyModule, ForeignKeyField))
            {
                return GetLocationHierarchyTable(ForeignKeyField);
            }
            if (IsScheduleOfRatesField(SurveyModule, ForeignKeyField))
            {
                return GetScheduleOfRatesTable(ForeignKeyField);
            }
            if (IsFireLookupField(SurveyModule, ForeignKeyField))
            {
                return GetFireLookupTable(ForeignKeyField);
            }
            if (IsContractorField(SurveyModule, ForeignKeyField))
            {
                return "Lookup - Contractors";
            }

            // Reached when no predicate claims the column, including a known column under the
            // wrong module. For example (PlannedMaintenanceData, "ContractorID") throws, because
            // the contractor check does not accept that module.
            throw new Exception(ForeignKeyField + " is not a recognised foreign key.");
        }

        /// <summary>
        /// Mirrors GetPrimaryTableName check for check, and returns the description column of the
        /// looked-up table instead of its name. Keep both methods in the same order, so that a
        /// table and a field from different categories are never paired. Example: (PropertyAddress,
        /// "BlockCode") gives "BlockName", which goes with the "Surveys - Blocks" table from the
        /// sibling method.
        /// </summary>
        public string GetPrimaryFieldName(LifespanDataSets SurveyModule, string ForeignKeyField)
        {
            if (IsLocationHierarchyField(SurveyModule, ForeignKeyField))
            {
                return GetLocationHierarchyDescriptionField(ForeignKeyField);
            }
            if (IsScheduleOfRatesField(SurveyModule, ForeignKeyField))
            {
                return GetScheduleOfRatesDescriptionField(ForeignKeyField);
            }
            if (IsFireLookupField(SurveyModule, ForeignKeyField))
            {
                return GetFireLookupDescriptionField(ForeignKeyField);
            }
            if (IsContractorField(SurveyModule, ForeignKeyField))
            {
                // The same description column is returned for all three contractor foreign keys,
                // because they all point at the one "Lookup - Contractors" table.
                return "ContractorName";
            }

            throw new Exception(ForeignKeyField + " is not a recognised foreign key.");
        }



        /// <summary>
        /// Only PropertyAddress has location-hierarchy foreign keys; every other module falls to
        /// the default case and returns false before any name is compared.
        /// </summary>
        private bool IsLocationHierarchyField(LifespanDataSets SurveyModule, string fieldname)
        {
            switch (SurveyModule)
            {
                case LifespanDataSets.PropertyAddress:
                    // string.Equals is an ordinal, case-sensitive comparison, so "districtcode" or
                    // "DistrictCode " is not matched. These eight names must stay identical to the
                    // case labels in GetLocationHierarchyTable and
                    // GetLocationHierarchyDescriptionField, or the lookups throw.
                    if (fieldname.Equals("DistrictCode"))
                        return true; 
                    if (fieldname.Equals("EstateCode"))
                        return true;
                    if (fieldname.Equals("BlockCode"))
                        return true;
                    if (fieldname.Equals("ArchetypeCode"))
                        return true;
                    if (fieldname.Equals("Analysis1Code"))
                        return true;
                    if (fieldname.Equals("Analysis2Code"))
                        return true;
                    if (fieldname.Equals("Analysis3Code"))
                        return true;
                    if (fieldname.Equals("Analysis4Code"))
                        return true;
                    // Leaving the switch here means the PropertyAddress column matched none of the
                    // eight names, so the method reaches the final return false.
                    break;

                default:
                    return false;
            }
            return false;
        }

        /// <summary>
        /// Called only after IsLocationHierarchyField has accepted the column, so every name that
        /// predicate accepts needs a case here. The table names contain spaces and must be
        /// bracket-quoted whenever they are put into SQL.
        /// </summary>
        private string GetLocationHierarchyTable(string CodeField)
        {
            switch (CodeField)
            {
                case "DistrictCode":
                    return "Surveys - Districts";
                case "EstateCode":
                    return "Surveys - Estates";
                case "BlockCode":
                    return "Surveys - Blocks";
                case "ArchetypeCode":
                    return "Surveys - Archetypes";
                case "Analysis1Code":
                    return "Surveys - Analysis 1";
                case "Analysis2Code":
                    return "Surveys - Analysis 2";
                case "Analysis3Code":
                    return "Surveys - Analysis 3";
                case "Analysis4Code":
                    return "Surveys - Analysis 4";
                default:
                    // Reached only when this switch and the predicate's name list have drifted
                    // apart, or when the method is called directly with an unchecked name.
                    throw new Exception("Location Hierarchy Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Returns the description column in the matching hierarchy table, formed by turning "Code"
        /// into "Name", for example "Analysis3Code" to "Analysis3Name". The switch spells each pair
        /// out, so a new hierarchy level needs a case here as well as in the predicate and the
        /// table switch.
        /// </summary>
        private string GetLocationHierarchyDescriptionField(string CodeField)
        {
            switch (CodeField)
            {
                case "DistrictCode":
                    return "DistrictName";
                case "EstateCode":
                    return "EstateName";
                case "BlockCode":
                    return "BlockName";
                case "ArchetypeCode":
                    return "ArchetypeName";
                case "Analysis1Code":
                    return "Analysis1Name";
                case "Analysis2Code":
                    return "Analysis2Name";
                case "Analysis3Code":
                    return "Analysis3Name";
                case "Analysis4Code":
                    return "Analysis4Name";
                default:
                    throw new Exception("Location Hierarchy Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Public so that callers outside the lookup resolution can also test for rate codes. A
        /// name in the list is accepted only for the two planned-maintenance modules;
        /// "ConditionCode" on any other module returns false.
        /// </summary>
        public bool IsScheduleOfRatesField(LifespanDataSets SurveyModule, string fieldname)
        {
            // The module check comes before the name check, so a column with the same name in an
            // unrelated module is never treated as a schedule-of-rates key.
            if (!(SurveyModule == LifespanDataSets.PlannedMaintenance || SurveyModule == LifespanDataSets.PlannedMaintenanceData))
            {
                return false;
            }
            // The switch comparison is ordinal and case-sensitive. These eleven names must match,
            // one for one, the cases in GetScheduleOfRatesDescriptionField and
            // GetScheduleOfRatesTable.
            switch (fieldname)
            {
                case "RatesTypeCode":
                case "RatesGroupCode":
                case "MaintenanceGroupCode":
                case "RatesItemCode":
                case "RatesHeaderCode":
                case "Category1Code":
                case "Category2Code":
                case "Category3Code":
                case "Category4Code":
                case "ConditionCode":
                case "PriorityCode":
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Unlike the location hierarchy, the description columns do not follow one pattern.
        /// "RatesHeaderCode" maps to "Material" and "RatesItemCode" to "Item", so each pair must be
        /// looked up here and not derived from the code name.
        /// </summary>
        private string GetScheduleOfRatesDescriptionField(string CodeField)
        {
            switch (CodeField)
            {
                case "RatesTypeCode":
                    return "Type";
                case "RatesGroupCode":
                    return "Group";
                case "MaintenanceGroupCode":
                    return "MaintenanceGroup";
                case "RatesItemCode":
                    return "Item";
                case "RatesHeaderCode":
                    return "Material";
                case "Category1Code":
                    return "Category1Name";
                case "Category2Code":
                    return "Category2Name";
                case "Category3Code":
                    return "Category3Name";
                case "Category4Code":
                    return "Category4Name";
                case "ConditionCode":
                    return "Condition";
                case "PriorityCode":
                    return "Priority";
                default:
                    throw new Exception("Schedule Of Rates Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Gives the lookup table for each rate code. GetPrimaryTableName pairs it with the
        /// description field from the method above, for example "RatesHeaderCode" gives the table
        /// "Lookup - Rates Header" and the column "Material".
        /// </summary>
        private string GetScheduleOfRatesTable(string CodeField)
        {
            switch (CodeField)
            {
                case "RatesTypeCode":
                    return "Lookup - Rates Types";
                case "RatesGroupCode":
                    return "Lookup - Rates Groups";
                case "MaintenanceGroupCode":
                    return "Lookup - Maintenance Groups";
                case "RatesItemCode":
                    return "Lookup - Rates Items";
                case "RatesHeaderCode":
                    return "Lookup - Rates Header";
                case "Category1Code":
                    return "Lookup - Category 1";
                case "Category2Code":
                    return "Lookup - Category 2";
                case "Category3Code":
                    return "Lookup - Category 3";
                case "Category4Code":
                    return "Lookup - Category 4";
                case "ConditionCode":
                    return "Lookup - Condition Codes";
                case "PriorityCode":
                    return "Lookup - Priority Codes";
                default:
                    throw new Exception("Schedule Of Rates Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Groups the two fire child data sets. These are the same two modules that
        /// IsFireLookupField accepts for "FireDescriptionCode".
        /// </summary>
        public bool IsFireAssessmentLinkedDataSet(LifespanDataSets SurveyModule)
        {
            switch (SurveyModule)
            {
                case LifespanDataSets.FireHazards:
                case LifespanDataSets.FireProtectors:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// The module is checked together with the field name because the same column name means a
        /// lookup only in certain modules: "AssessmentTypeCode" counts only for FireAssessments,
        /// and "FireDescriptionCode" only for FireHazards or FireProtectors. Any other pairing,
        /// such as (FireSummary, "FireDescriptionCode"), returns false.
        /// </summary>
        public bool IsFireLookupField(LifespanDataSets SurveyModule, string fieldname)
        {
            
            //Do a series of ifs here rather than a switch because switches don't work well with compound identifiers
            if (SurveyModule == LifespanDataSets.FireAssessments && fieldname=="AssessmentTypeCode") 
            {
                return true;
            }
           else  if (SurveyModule == LifespanDataSets.FireHazards && fieldname=="FireDescriptionCode")
                return true;
           else if (SurveyModule == LifespanDataSets.FireProtectors && fieldname=="FireDescriptionCode")
               return true;
            else
                return false;

        }

        /// <summary>
        /// Keyed by column name alone, because IsFireLookupField has already checked the module;
        /// both fire child modules therefore resolve "FireDescriptionCode" to the same lookup
        /// table.
        /// </summary>
        private string GetFireLookupTable(string CodeField)
        {
            switch (CodeField)
            {
                case "AssessmentTypeCode":
                    return "Lookup - Fires Types";
                case "FireDescriptionCode":
                    return "Lookup - Fire Descriptions";
                    
                default:
                    throw new Exception("Fire Lookup Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Description columns within the fire lookup tables; "AssessmentTypeCode" resolves to the
        /// "Type" column of the types table.
        /// </summary>
        private string GetFireLookupDescriptionField(string CodeField)
        {
            switch (CodeField)
            {
                case "AssessmentTypeCode":
                    return "Type";
                case "FireDescriptionCode":
                    return "Description";
                default:
                    throw new Exception("Fire Lookup Field '" + CodeField + "' not recognised");
            }
        }

        /// <summary>
        /// Contractor keys count only in the planned-maintenance header and the two cyclical
        /// modules. PlannedMaintenanceData is not in the list, so its contractor columns are not
        /// resolved as lookups.
        /// </summary>
        public bool IsContractorField(LifespanDataSets SurveyModule, string fieldname)
        {
            // All three comparisons must be unequal for the early exit, so the method goes on only
            // when the module is one of the three listed.
            if (SurveyModule != LifespanDataSets.PlannedMaintenance
                && SurveyModule != LifespanDataSets.CyclicalHeader
                && SurveyModule != LifespanDataSets.CyclicalData)
            {
                return false;
            }

            // All three contractor column names resolve to the same table and description column
            // in the public lookup methods above.
            switch (fieldname)
            {
                case "ContractorID":
                case "MaintenanceContractorID":
                case "InstallationContractorID":
                    return true;
                default:
                    return false;
            } 
        }

        /// <summary>
        /// Groups the three water child data sets; WaterAssessments itself is not included.
        /// </summary>
        public bool IsWaterAssessmentLinkedDataSet(LifespanDataSets SurveyModule)
        {
            switch (SurveyModule)
            {
                case LifespanDataSets.WaterAssessmentEvents:
                case LifespanDataSets.WaterMeasures:
                case LifespanDataSets.WaterSamples:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// These four modules have no database table of their own (DatabaseTableName returns
        /// string.Empty for them), and GetFields builds their columns in memory.
        /// </summary>
        public bool IsArtificialGroupingDataSet(LifespanDataSets SurveyModule)
        {
            switch (SurveyModule)
            {
                case LifespanDataSets.DecentHomesAttributeList:
                case LifespanDataSets.EcohomesAttributeList:
                case LifespanDataSets.HHSRSAttributeList:
                case LifespanDataSets.WHQSAttributeList:
                    return true;
                default:
                    return false;
            }
        }

        //Returns true if FIELD is an artificial grouping field.
        public bool IsArtificialGroupingField(LifespanDataSets SurveyModule, string fieldname)
        {
            // Each per-module check returns false unless the module is its own attribute list, so
            // at most one term can be true, and the order of the || terms does not change the
            // result. Example: (DecentHomesAttributeList, "Category") is true; (WHQS, "Category")
            // is false.
            return IsDecentHomesAttributeField(SurveyModule, fieldname) ||
                IsHhsrsAttributeField(SurveyModule, fieldname) ||
                IsWhqsAttributeField(SurveyModule, fieldname) ||
                IsEcohomesAttributeField(SurveyModule, fieldname);
        }
        
        //Returns true if FIELD is an artificial grouping field for DH.
        public bool IsDecentHomesAttributeField(LifespanDataSets SurveyModule, string fieldname)
        {
            // Only the Decent Homes attribute list qualifies; the same field names in the
            // DecentHomes survey module itself are not grouping fields.
            if (SurveyModule != LifespanDataSets.DecentHomesAttributeList)
            {
                return false;
            }

            // These names must match the fields that GetFields creates for
            // DecentHomesAttributeList ("Category" and "Attribute").
            switch (fieldname)
            {
                case "Attribute":
                case "Category":
                    return true;
                default:
                    return false;
            }
        }

        //Returns true if FIELD is an artificial grouping field for WHQS.
        public bool IsWhqsAttributeField(LifespanDataSets SurveyModule, string fieldname)
        {
            // The WHQS survey module and its attribute list are separate enum values, and only the
            // list is accepted here.
            if (SurveyModule != LifespanDataSets.WHQSAttributeList)
            {
                return false;
            }

            // WHQS has four grouping fields, the same four that GetFields builds for
            // WHQSAttributeList; keep the two lists in step.
            switch (fieldname)
            {
                case "Attribute":
                case "PrimaryAttribute":
                case "SecondaryAttribute":
                case "Category":
                    return true;
                default:
                    return false;
            }
        }

        //Returns true if FIELD is an artificial grouping field for HHSRS.
        public bool IsHhsrsAttributeField(LifespanDataSets SurveyModule, string fieldname)
        {
            // Restricted to the HHSRS attribute list; the HHSRS module with a real table returns
            // false.
            if (SurveyModule != LifespanDataSets.HHSRSAttributeList)
            {
                return false;
            }

            // "AttributeRisk" is the third HHSRS grouping field, matching the extra field that
            // GetFields adds for HHSRSAttributeList.
            switch (fieldname)
            {
                case "AttributeRisk":
                case "Attribute":
                case "Category":
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Same shape as the Decent Homes check: only EcohomesAttributeList, and only "Category" or
        /// "Attribute".
        /// </summary>
        public bool IsEcohomesAttributeField(LifespanDataSets SurveyModule, string fieldname)
        {
            if (SurveyModule != LifespanDataSets.EcohomesAttributeList)
            {
                return false;
            }

            switch (fieldname)
            {
                case "Attribute":
                case "Category":
                    return true;
                default:
                    return false;
            }
        }

        //Returns true if FIELD is the name of one of the DH2 category viewer fields
        public static bool IsDecentHomesDH2Field(string fieldname)
        {
            // Static, with no module argument, so it matches the fourteen names wherever they
            // occur. Names with spaces and slashes must match exactly, including case; for example
            // "Gas Boilers/Fires" is true and "Gas boilers/fires" is false.
            switch (fieldname)
            {
                case "Wall Structure":
                case "Wall Finish":
                case "Roof Structure":
                case "Roof Covering":
                case "Chimneys":
                case "Windows":
                case "External Doors":
                case "Gas Boilers/Fires":
                case "Storage Heaters":
                case "Electrics":
                case "Gas System":
                case "Kitchen":
                case "Bathroom":
                case "Central Heating/Boiler Distribution":
                    return true;
                default:
                    return false;
            }
        }

        #region Comparison Operators
        /// <summary>
        /// Shared static instances, each pairing a display label with an SQL fragment. Every
        /// fragment carries a leading and a trailing space, so no extra padding is needed when it
        /// is joined between two operands.
        /// </summary>
        public static ComparisonOperator And = new ComparisonOperator("And", " AND ");
        public static ComparisonOperator Or = new ComparisonOperator("Or", " OR ");
        public static ComparisonOperator EqualTo = new ComparisonOperator("Equal To", " = ");
        public static ComparisonOperator NotEqualTo = new ComparisonOperator("Not Equal To", " <> ");
        /// <summary>
        /// The display text "Contains" maps to a plain LIKE fragment and the negated form to NOT
        /// LIKE. The fragments themselves hold no pattern characters.
        /// </summary>
        public static ComparisonOperator Containing = new ComparisonOperator("Contains", " LIKE ");
        public static ComparisonOperator DoesNotContain = new ComparisonOperator("Does Not Contain", " NOT LIKE ");
        public static ComparisonOperator GreaterThan = new ComparisonOperator("Greater Than", " > ");
        public static ComparisonOperator LessThan = new ComparisonOperator("Less Than", " < ");
        public static ComparisonOperator GreaterThanOrEqualTo = new ComparisonOperator("Greater Than or Equal To", " >= ");
        public static ComparisonOperator LessThanOrEqualTo = new ComparisonOperator("Less Than or Equal To", " <= ");
        #endregion

        #region Field Values
        /// <summary>
        /// Yes and No pair a display word with the text value "1" or "0".
        /// </summary>
        public static FieldValue Yes = new FieldValue("Yes", "1");
        public static FieldValue No = new FieldValue("No", "0");
        #endregion

        /// <summary>
        /// Basic class for holding our table relationships
        /// </summary>
        [Serializable]
        public class Relationship
        {
            /// <summary>
            /// Public fields, so that both serialization and direct assignment can fill them;
            /// together they name the looked-up table and its description column.
            /// </summary>
            public string PrimaryTableName;
            public string PrimaryFieldName;

            /// <summary>
            /// A public parameterless constructor is needed by XmlSerializer when it rebuilds
            /// Relationship instances.
            /// </summary>
            public Relationship() { }
            public Relationship(string PrimaryTableName, string PrimaryFieldName)
            {
                this.PrimaryTableName = PrimaryTableName;
                this.PrimaryFieldName = PrimaryFieldName;
            }

            /// <summary>
            /// Two relationships are equal when both the field name and the table name match under
            /// string ==, which is ordinal and case-sensitive.
            /// </summary>
            public override bool Equals(object obj)
            {
                if (obj == null)
                {
                    throw new NullReferenceException("Object to be compared cannot be null");
                }

                Relationship other;
                try
                {
                    // A direct cast of an object of another type throws InvalidCastException; the
                    // catch turns that into a "not equal" result.
                    other = (Relationship)obj;
                }
                catch
                {
                    return false;
                }

                // The field name is compared first, but both parts must match, so the order only
                // decides which mismatch returns early.
                if (PrimaryFieldName != other.PrimaryFieldName)
                {
                    return false;
                }
                if (PrimaryTableName != other.PrimaryTableName)
                {
                    return(false);
                }

                return true;
            }

            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
        }

        /// <summary>
        /// Represents a single dataset, with description, database table name, and associated fields
        /// </summary>
        [Serializable]
        public partial class SurveyModuleItem
        {
            /// <summary>
            /// Holds the fields only after PreferredList has loaded them; until then it is null and
            /// each read of list rebuilds the fields.
            /// </summary>
            [XmlIgnoreAttribute]
            private List<FieldItem> _list;

            /// <summary>
            /// Returns the loaded fields as a List<FieldItem>
            /// </summary>
            /// <value>List<FieldItem></value>
            /// <returns></returns>
            [XmlIgnore]
            public List<FieldItem> list
            {
                // When _list is unset, this calls GetFields and returns the result without storing
                // it, so every read repeats the schema query for database-backed modules until
                // PreferredList has filled _list.
                get
                {
                    if (this._list == null)
                    {
                        return this.GetFields();
                    }
                    return this._list;
                }
            }
            /// <summary>
            /// Returns the preferred fields as a list
            /// </summary>
            /// <value>List<FieldItem></value>
            /// <returns>List<FieldItem></returns>
            /// <remarks></remarks>
            [XmlIgnore]
            public List<FieldItem> PreferredList
            {
                get
                {
                    DataDictionary dictionary = new DataDictionary();
                    var preferredFields = new List<FieldItem>();

                    // The first read fills _list, and later reads filter the stored list; adding
                    // to or removing from the returned list does not change _list.
                    if (this._list == null)
                    {
                        this._list = this.GetFields();
                    }

                    // Each IsPreferredField call creates a new DataDictionary and asks it about
                    // the column, so the cost of this loop grows with the number of fields.
                    foreach (FieldItem item in this._list)
                    {
                        if (this.IsPreferredField(item.DatabaseFieldName))
                        {
                            preferredFields.Add(item);
                        }
                    }
                    // A new list on each read, keeping the order of _list; it is empty when no
                    // field is preferred.
                    return preferredFields;
                }
            }

            /// <summary>
            /// Enumeration to store the surveys in
            /// </summary>
            public LifespanDataSets SurveyModule;

            #region Properties

            /// <summary>
            /// Returns the readable table name for the survey module
            /// </summary>
            /// <value>Human_Table_Name</value>
            /// <returns>Returns Human_Table_Name</returns>
            public string HumanTableName
            {
                // Modules with no case here, such as the four attribute lists, fall back to the
                // enum identifier. ScheduleOfRates has a readable name here but no case in
                // DatabaseTableName or IsManyToOne.
                get
                {
                    switch (this.SurveyModule)
                    {
                        case LifespanDataSets.PropertyAddress:
                            return "Address";
                        case LifespanDataSets.PropertyAttributes:
                            return "Property Attribute";
                        case LifespanDataSets.DecentHomes:
                            return "Decent Homes";
                        case LifespanDataSets.WHQS:
                            return "WHQS";
                        case LifespanDataSets.SAP2001:
                            return "SAP 2001";
                        case LifespanDataSets.RdSAP2005:
                            return "RdSAP2005";
                        case LifespanDataSets.RdSAP2005Improvements:
                            return "RdSAP2005 Improvement Measures";
                        case LifespanDataSets.RdSAP2009:
                            return "RdSAP2009";
                        case LifespanDataSets.RdSAP2009Improvements:
                            return "RdSAP2009 Improvement Measures";
                        case LifespanDataSets.RdSAP2009_991_1:
                            return "RdSAP2009_991 Section 1";
                        case LifespanDataSets.RdSAP2009_991_2:
                            return "RdSAP2009_991 Section 2";
                        case LifespanDataSets.RdSAP2009_991_3:
                            return "RdSAP2009_991 Section 3";
                        case LifespanDataSets.RdSAP2009_991Improvements:
                            return "RdSAP2009_991 Improvement Measures";
                        case LifespanDataSets.SpecialistSurveys:
                            return "Specialist Survey";
                        case LifespanDataSets.PlannedMaintenance:
                            return "Maintenance Record";
                        case LifespanDataSets.PlannedMaintenanceData:
                            return "Maintenance Attribute";
                        case LifespanDataSets.Asbestos:
                            return "Asbestos Assessment";
                        case LifespanDataSets.AsbestosSummary:
                            return "Asbestos Summary";
                        case LifespanDataSets.AsbestosEvents:
                            return "Asbestos Event";
                        case LifespanDataSets.HHSRS:
                            return "HHSRS";
                        case LifespanDataSets.ApplianceServicing:
                            return "Appliance Servicing";
                        case LifespanDataSets.Ecohomes:
                            return "Ecohomes XB";
                        case LifespanDataSets.ScheduleOfRates:
                            return "Schedule of Rates";
                        case LifespanDataSets.WaterAssessments:
                            return "Water Assessment";
                        case LifespanDataSets.WaterSamples:
                            return "Water Sample";
                        case LifespanDataSets.WaterMeasures:
                            return "Water Measure";
                        case LifespanDataSets.WaterAssessmentEvents:
                            return "Water Assessment Event";
                        case LifespanDataSets.HistoryData:
                            return "Data Tracker";
                        case LifespanDataSets.FireAssessments:
                            return "Fire Assessment";
                        case LifespanDataSets.FireSummary:
                            return "Fire Summary";
                        case LifespanDataSets.FireSummaryEvents:
                            return "Fire Events";
                        case LifespanDataSets.FireHazards:
                            return "Fire Hazards";
                        case LifespanDataSets.FireProtectors:
                            return "Fire Risk Protectors";
                        case LifespanDataSets.CyclicalHeader:
                            return "Cyclical Asset";
                        case LifespanDataSets.CyclicalData:
                            return "Cyclical Maintenance";
                        default:
                            // Enum.ToString returns the member name, for example
                            // "DecentHomesAttributeList", so the output is never null.
                            return this.SurveyModule.ToString();
                    }
                }
            }

            /// <summary>
            /// Returns the corresponding table name in the database from the enumeration
            /// </summary>
            /// <value>database table name as a string</value>
            /// <returns>string Database_Table_Name</returns>
            /// <remarks></remarks>
            public string DatabaseTableName
            {
                // Table names contain spaces and hyphens, which is why SchemaRetrievalSql wraps
                // them in square brackets. A module missing from this switch throws, which also
                // stops GetFields for that module.
                get
                {
                    switch (this.SurveyModule)
                    {
                        case LifespanDataSets.AsbestosSummary:
                            return "Surveys - Asbestos - Summary";
                        case LifespanDataSets.Asbestos:
                            return "Surveys - Asbestos - Header";
                        case LifespanDataSets.AsbestosEvents:
                            return "Surveys - Asbestos - Data";
                        case LifespanDataSets.DecentHomes:
                            return "Surveys - Decent Homes 2";
                        case LifespanDataSets.DecentHomesAttributeList:
                            // The four attribute-list modules return string.Empty. GetFields
                            // handles those modules in its own branches before SchemaRetrievalSql
                            // is read, so the empty name never reaches a query there.
                            return string.Empty;
                        case LifespanDataSets.HHSRS:
                            return "Surveys - HHSRS";
                        case LifespanDataSets.HHSRSAttributeList:
                            return string.Empty;
                        case LifespanDataSets.PlannedMaintenance:
                            return "Surveys - Maintenance - Header";
                        case LifespanDataSets.PlannedMaintenanceData:
                            return "Surveys - Maintenance - Data";
                        case LifespanDataSets.PropertyAddress:
                            return "Surveys - Properties";
                        case LifespanDataSets.PropertyAttributes:
                            return "Surveys - Property Attributes";
                        case LifespanDataSets.RdSAP2005:
                            return "983 RdSAP2005-Surveys - Energy Survey - Data Reduced";
                        case LifespanDataSets.RdSAP2005Improvements:
                            return "983 RdSAP2005-Surveys - Energy Survey - Improvement Measures";
                        case LifespanDataSets.RdSAP2009:
                            return "P_Data_RDSAP";
                        case LifespanDataSets.RdSAP2009Improvements:
                            return "P_Improvements_RDSAP";
                        case LifespanDataSets.RdSAP2009_991_1:
                            return "991 RdSAP2009-P_Data_RDSAP_991_1";
                        case LifespanDataSets.RdSAP2009_991_2:
                            return "991 RdSAP2009-P_Data_RDSAP_991_2";
                        case LifespanDataSets.RdSAP2009_991_3:
                            return "991 RdSAP2009-P_Data_RDSAP_991_3";
                        case LifespanDataSets.RdSAP2009_991Improvements:
                            return "991 RdSAP2009-P_Improvements_RDSAP";
                        case LifespanDataSets.SAP2001:
                            return "Surveys - Energy Survey - Improvements Intermediate";
                        case LifespanDataSets.SpecialistSurveys:
                            return "Surveys - Specialist Surveys";
                        case LifespanDataSets.WHQS:
                            return "Surveys - WHQS";
                        case LifespanDataSets.WHQSAttributeList:
                            return string.Empty;
                        case LifespanDataSets.ApplianceServicing:
                            return "Surveys - Appliances";
                        case LifespanDataSets.Ecohomes:
                            return "Surveys - Ecohomes";
                        case LifespanDataSets.EcohomesAttributeList:
                            return string.Empty;
                        case LifespanDataSets.WaterAssessments:
                            return "Surveys - Water - Assessments";
                        case LifespanDataSets.WaterSamples:
                            return "Surveys - Water - Samples";
                        case LifespanDataSets.WaterMeasures:
                            return "Surveys - Water - Measures";
                        case LifespanDataSets.WaterAssessmentEvents:
                            return "Surveys - Water - Assessment Events";
                        case LifespanDataSets.HistoryData:
                            return "History Data";
                        case LifespanDataSets.FireAssessments:
                            return "Surveys - Fire - Assessments";
                        case LifespanDataSets.FireSummary:
                            return "Surveys - Fire - Summary2";
                        case LifespanDataSets.FireSummaryEvents:
                            return "Surveys - Fire - Summary Events";
                        case LifespanDataSets.FireHazards:
                            return "Surveys - Fire - Hazards";
                        case LifespanDataSets.FireProtectors:
                            return "Surveys - Fire - Risk Protectors";
                        // CyclicalHeader shares its table with PlannedMaintenance, so both modules
                        // read the same columns; what tells them apart is elsewhere, for example
                        // which contractor and lookup predicates accept them.
                        case LifespanDataSets.CyclicalHeader:
                            return "Surveys - Maintenance - Header";
                        case LifespanDataSets.CyclicalData:
                            return "Surveys - Maintenance - Cyclical Data";
                        default:
                            // Raised for any module with no table, including ScheduleOfRates,
                            // whose readable name exists in HumanTableName.
                            throw new Exception("Survey Component was not recognised.");
                    }
                }
            }
            //To determine whether the survey is a one to one or a one to many.
            public bool IsManyToOne
            {
                // Classifies each module as one-to-one (false) or one-to-many (true), as the
                // comment above describes. Every module that DatabaseTableName knows has a case
                // here; unlisted modules throw instead of returning a default.
                get
                {
                    switch (this.SurveyModule)
                    {
                        case LifespanDataSets.AsbestosSummary:
                            return false;
                        case LifespanDataSets.Asbestos:
                            return true;
                        case LifespanDataSets.AsbestosEvents:
                            return true;
                        case LifespanDataSets.DecentHomes:
                            return false;
                        case LifespanDataSets.DecentHomesAttributeList:
                            return false;
                        case LifespanDataSets.HHSRS:
                            return false;
                        case LifespanDataSets.HHSRSAttributeList:
                            return false;
                        case LifespanDataSets.PlannedMaintenance:
                            return true;
                        case LifespanDataSets.PlannedMaintenanceData:
                            return true;
                        case LifespanDataSets.PropertyAddress:
                            return false;
                        case LifespanDataSets.PropertyAttributes:
                            return true;
                        case LifespanDataSets.RdSAP2005:
                            return false;
                        case LifespanDataSets.RdSAP2005Improvements:
                            return false;
                        case LifespanDataSets.RdSAP2009:
                            return false;
                        case LifespanDataSets.RdSAP2009Improvements:
                            return false;
                        case LifespanDataSets.RdSAP2009_991_1:
                            return false;
                        case LifespanDataSets.RdSAP2009_991_2:
                            return false;
                        case LifespanDataSets.RdSAP2009_991_3:
                            return false;
                        case LifespanDataSets.RdSAP2009_991Improvements:
                            return false;
                        case LifespanDataSets.SAP2001:
                            return false;
                        case LifespanDataSets.SpecialistSurveys:
                            return true;
                        case LifespanDataSets.WHQS:
                            return false;
                        case LifespanDataSets.WHQSAttributeList:
                            return false;
                        case LifespanDataSets.ApplianceServicing:
                            return true;
                        case LifespanDataSets.Ecohomes:
                            return false;
                        case LifespanDataSets.EcohomesAttributeList:
                            return false;
                        case LifespanDataSets.WaterAssessments:
                            return true;
                        case LifespanDataSets.WaterSamples:
                            return true;
                        case LifespanDataSets.WaterMeasures:
                            return true;
                        case LifespanDataSets.WaterAssessmentEvents:
                            return true;
                        case LifespanDataSets.HistoryData:
                            return true;
                        case LifespanDataSets.FireAssessments:
                            return true;
                        case LifespanDataSets.FireHazards:
                            return true;
                        case LifespanDataSets.FireProtectors:
                            return true;
                        case LifespanDataSets.FireSummary:
                            return false;
                        case LifespanDataSets.FireSummaryEvents:
                            return true;
                        case LifespanDataSets.CyclicalHeader:
                            return true;
                        case LifespanDataSets.CyclicalData:
                            return true;
                        default:
                            // Throws for the same modules that DatabaseTableName rejects, so a new
                            // enum member needs a case in both switches.
                            throw new Exception("Survey Component was not recognised.");
                    }

                }
            }
            #endregion

            /// <summary>
            /// Returns a List<FieldItem> of all the fields available in the current database
            /// </summary>
            /// <returns></returns>
            private List<FieldItem> GetFields()
            {
                // There are two paths. The four attribute-list modules get fixed in-memory fields
                // typed "varchar" and marked as grouping fields; every other module has its
                // columns read from the database schema, and relationship data is added from the
                // DataDictionary.
                DataDictionary dictionary = new DataDictionary();
                List<FieldItem> fields = new List<FieldItem>();
                // These names and the grouping flags set by hand must match IsWhqsAttributeField
                // and the other attribute predicates, since the predicates are not called on this
                // path.
                if (this.SurveyModule==LifespanDataSets.WHQSAttributeList)
                {
                    // Each FieldItem receives a new SurveyModuleItem that carries only the enum
                    // value, not this instance, so its module item has its own, empty field cache.
                    FieldItem obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Category", "WH Criteria", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Attribute", "WH Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "PrimaryAttribute", "WH Primary Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "SecondaryAttribute", "WH Secondary Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);

                }
                else if (this.SurveyModule == LifespanDataSets.DecentHomesAttributeList)
                {
                    FieldItem obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Category", "DH Criteria", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Attribute", "DH Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                }
                else if (this.SurveyModule == LifespanDataSets.HHSRSAttributeList)
                {
                    FieldItem obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Category", "HHSRS Criteria", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Attribute", "HHSRS Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "AttributeRisk", "HHSRS Risk", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                }
                else if (this.SurveyModule == LifespanDataSets.EcohomesAttributeList)
                {
                    FieldItem obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Category", "Ec Criteria", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                    obj2 = new FieldItem(new SurveyModuleItem(SurveyModule), "Attribute", "Ec Requirement", "varchar");
                    obj2.IsArtificialGroupingField = true;
                    fields.Add(obj2);
                }
                else
                {
                    // Only database-backed modules get here. Reading SchemaRetrievalSql calls
                    // DatabaseTableName, which throws for a module that has no table.
                    Lifespan.Common.SQLServer sqlServer = Lifespan.Core.Utilities.CreateSqlServer();
                    // The query returns at most one row; only the column schema is used, one row
                    // of schemaTable per table column.
                    DataTable schemaTable = sqlServer.GetSchemaTable(this.SchemaRetrievalSql);
                    FieldItem obj;
                    foreach (DataRow row in schemaTable.Rows)
                    {
                        // The column name is used both as the database name and as the key for the
                        // readable name, and the data type name is lower-cased, so an SQL type
                        // reported as "VarChar" is stored as "varchar".
                        obj = new FieldItem(new SurveyModuleItem(this.SurveyModule), row["ColumnName"].ToString(), this.GetHumanFieldName(row["ColumnName"].ToString()), row["DataTypeName"].ToString().ToLowerInvariant());
                        // When IsForeignKey reports true, the next step calls GetPrimaryTableName
                        // and GetPrimaryFieldName, which throw for a column that none of their
                        // predicates recognise. Such an exception stops the whole field list from
                        // being built.
                        obj.IsForeignKey = dictionary.IsForeignKey(this.SurveyModule, obj.DatabaseFieldName);
                        if (obj.IsForeignKey)
                        {
                            // Table name and description column come from the same classification
                            // chain, for example (PlannedMaintenance, "ContractorID") gives
                            // "Lookup - Contractors" with "ContractorName".
                            obj.ForeignRelationship = new Relationship(dictionary.GetPrimaryTableName(this.SurveyModule, obj.DatabaseFieldName), dictionary.GetPrimaryFieldName(this.SurveyModule, obj.DatabaseFieldName));
                        }
                        obj.IsArtificialGroupingField = dictionary.IsArtificialGroupingField(this.SurveyModule, obj.DatabaseFieldName);
                        // Columns whose names start with "DH1" are left out only after all flags
                        // have been worked out, so their foreign-key lookups still run. Example:
                        // "DH1Roof" is dropped and "DH2Roof" is kept. The prefix test is
                        // case-sensitive.
                        if (!obj.DatabaseFieldName.StartsWith("DH1"))
                        {
                            fields.Add(obj);
                        }
                    }
                }
                // Returned in the order of the schema rows or the hand-built list. It is not
                // stored in _list, so the caller decides whether to keep it.
                return fields;

            }


            /// <summary>
            /// Calls GetFields directly, not the list property, so each lookup rebuilds the field
            /// list (and queries the schema for database-backed modules), even after _list has been
            /// filled.
            /// </summary>
            public FieldItem GetFieldItem(string DatabaseFieldName)
            {
                DataDictionary dictionary = new DataDictionary();
                string fieldName = DatabaseFieldName;

                // A linear scan with ordinal, case-sensitive ==; the first field with that exact
                // name is returned.
                foreach (FieldItem field in this.GetFields())
                {
                    if (field.DatabaseFieldName == fieldName)
                    {
                        return field;
                    }
                }
                // Null is returned for unknown names and also for "DH1" columns, which GetFields
                // leaves out.
                return null;
            }

            /// <summary>
            /// Initializes a new instance of SurveyModuleItem
            /// </summary>
            public SurveyModuleItem()
            {

            }
            /// <summary>
            /// SurveyModule is the only state that the other members read, so set it before using
            /// any property; the parameterless constructor leaves it at the enum's default value.
            /// </summary>
            public SurveyModuleItem(LifespanDataSets SurveyModuleIn)
            {
                SurveyModule = SurveyModuleIn;
            }

            /// <summary>
            /// Returns the human readable description of a database field.
            /// </summary>
            /// <param name="DatabaseFieldName">A name of a field within the database in a string.</param>
            /// <returns>Returns the human readable description of the database field</returns>
            /// <remarks></remarks>
            public string GetHumanFieldName(string DatabaseFieldName)
            {
                // Builds a new DataDictionary on each call and passes this item's module with the
                // column, so the same column name can have a different description in each module.
                DataDictionary HumanNames = new DataDictionary();
                return HumanNames.GetHumanDescription(SurveyModule, DatabaseFieldName);
            }

            public bool IsPreferredField(string DatabaseFieldName)
            {
                // Asks a new DataDictionary whether the column is preferred for this item's
                // module; PreferredList calls this once for each field.
                DataDictionary dictionary = new DataDictionary();
                return dictionary.GetPreferredField(this.SurveyModule, DatabaseFieldName);
            }

            /// <summary>
            /// Private and built on each read from DatabaseTableName. For PropertyAddress it yields
            /// select top 1 * from [Surveys - Properties], and the brackets keep the spaces and
            /// hyphens in the name valid in SQL.
            /// </summary>
            private string SchemaRetrievalSql
            {
                get
                {
                    // TOP 1 keeps the result to at most one row, since only the column metadata of
                    // the result is used.
                    return "select top 1 * from [" + this.DatabaseTableName + "]";
                }
            }
            /// <summary>
            /// Returns the readable module name, so string concatenation and any display that calls
            /// ToString show HumanTableName, or the enum identifier for unlisted modules.
            /// </summary>
            public override string ToString()
            {
                return this.HumanTableName;
            }
        }
    }
}
