/*
 * Builds the list of candidate values for one field, choosing the source by the field's
 * DatabaseType and its IsForeignKey and IsArtificialGroupingField flags. A bit field gets the
 * shared Yes and No values, a text or ntext field gets an empty list, and a foreign key gets
 * display and key pairs read from its lookup table, with three hand-written joins for particular
 * lookups. An artificial grouping field gets a fixed list built in code, picked by which of four
 * DataDictionary classification checks it passes first. Any other field gets one entry per
 * distinct stored value in its own table. Every path after the SQLServer helper is created runs
 * inside one try, so failures come out as a single wrapped exception and the helper is disposed in
 * finally.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;


namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {

        public partial class FieldItem
        {

            /// <summary>
            /// Keeping the property out of XML serialization matters because its getter talks to
            /// the database; a serializer that read it while writing a FieldItem would call this
            /// getter and, on the query paths, run SQL for every field it wrote.
            /// </summary>
            [XmlIgnore()]
            public List<FieldValue> PossibleFilterValues
            {
                // Nothing is cached between reads: each read builds a new list and, on the query
                // paths, runs the SQL again, so a caller that needs the values several times can
                // keep the returned list. A null DatabaseType does not throw in the checks below,
                // because == just returns false for it, so such a field reaches the foreign-key,
                // grouping or distinct-value path.
                get
                {
                    // The connection is created before any branch is chosen. Branches that never
                    // query still pass through the finally block that disposes it.
                    SQLServer objSQLServer = Utilities.CreateSqlServer();

                    // The same list object is returned on every path, so the text case and a
                    // grouping field that matches none of the four checks both hand back this
                    // empty list rather than null.
                    List<FieldValue> objFieldValues = new List<FieldValue>();
                    // Everything from the type checks to the row loop sits in this try, so a null
                    // ForeignRelationship on a foreign key, a null ParentSurveyModule, or a failed
                    // query all end up as the wrapped exception in the catch. Creating the helper
                    // happens before the try, so a failure there comes out unwrapped.
                    try
                    {

                        // Bit fields need no query. They always offer exactly the two shared Yes
                        // and No values, in that order.
                        if (this.DatabaseType == "bit")
                        {
                            // The match is exact and case-sensitive, so a type stored as "BIT"
                            // skips this branch, whereas IsBooleanField lowers the case first and
                            // would still call that field boolean.
                            objFieldValues.Add(Yes);
                            objFieldValues.Add(No);

                            // Returning here comes before the foreign-key test, so a bit column
                            // that is also flagged as a foreign key still gets Yes and No rather
                            // than values from its lookup table.
                            return objFieldValues;
                        }
                        else if (this.DatabaseType == "text" || this.DatabaseType == "ntext")
                        {
                            // Text and ntext columns cannot be grouped or ordered in SQL Server
                            // Compact, so these fields return an empty list instead of querying.
                            return objFieldValues;
                        }

                        // Every branch that reaches the query replaces this empty string: each of
                        // the four foreign-key cases assigns its own text and the plain-field path
                        // builds one below, while grouping fields return before it is used.
                        string strSql = "";
                        // Foreign keys are tested before grouping fields, so a field flagged both
                        // ways is treated as a foreign key and its fixed grouping list is never
                        // built. Within the key cases the first matching table and field name
                        // wins.
                        if (this.IsForeignKey == true)
                        {
                            // Rates header codes are shown as "Group - Item - Material" built from
                            // three joined lookup tables, so the user sees a readable path rather
                            // than the bare code.
                            if (this.ForeignRelationship.PrimaryTableName == "Lookup - Rates Header" && this.DatabaseFieldName == "RatesHeaderCode")
                            {

                                // String concatenation with + in this query yields NULL if any of
                                // the three parts is NULL, and that row would then show empty
                                // text.
                                strSql = @"select ([Group] + ' - ' + [Item] + ' - ' + [Material]) as Material, [RatesHeaderCode] from 
                                    [Lookup - Rates Items] inner join [Lookup - Rates Header] 
                                    on [Lookup - Rates Items].[RatesItemCode] = [Lookup - Rates Header].[RatesItemCode] 
                                    inner join [Lookup - Rates Groups] 
                                    on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode] 
                                    order by [Group], [Item], [Material]";
                            }
                            else if (this.ForeignRelationship.PrimaryTableName == "Lookup - Rates Items" && this.DatabaseFieldName == "RatesItemCode")
                            {

                                // Rates item codes get the same treatment one level up, showing
                                // "Group - Item" and ordering by group first.
                                strSql = @"select ([Group] + ' - ' + [Item]) as Item, [RatesItemCode] from 
                                    [Lookup - Rates Items] inner join [Lookup - Rates Groups] 
                                    on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode] 
                                    order by [Group], [Item]";
                            }
                            else if (((this.ForeignRelationship.PrimaryTableName == "Lookup - Contractors")
                                        && (this.DatabaseFieldName == "MaintenanceContractorID"))
                                        || (this.DatabaseFieldName == "InstallationContractorID"))
                            {
                                // Only contractors already referenced by maintenance header rows
                                // are listed, and DISTINCT collapses repeats. The field name is
                                // spliced into the SQL both as the selected column and as the join
                                // column.
                                strSql = @"select distinct [ContractorName], [" + this.DatabaseFieldName + @"] from 
                                    [Lookup - Contractors] inner join [Surveys - Maintenance - Header] 
                                    on [Lookup - Contractors].[ContractorID] = [Surveys - Maintenance - Header].[" + this.DatabaseFieldName + @"] 
                                    order by [ContractorName]";
                            }
                            else
                            {
                                // This is the general foreign-key case. It selects the display
                                // field and the key field from the primary table, ordered by
                                // display text. Identifiers are bracketed, which allows the spaces
                                // found in these table names.
                                strSql = "select [" + this.ForeignRelationship.PrimaryFieldName + "], [" + this.DatabaseFieldName + "] from [" + this.ForeignRelationship.PrimaryTableName + "] order by [" + this.ForeignRelationship.PrimaryFieldName + "]";
                            }


                        }
                        else
                        {
                            // check if the current field item is an artificial linked attribute field
                            if (this.IsArtificialGroupingField)
                            {
                                // Grouping fields have no stored column to query. Their choices
                                // are fixed lists, and each one carries the names of the survey
                                // columns that hold its cost and compliance data. A new
                                // DataDictionary is built only to run this classification check.
                                if (new DataDictionary().IsDecentHomesAttributeField(this.ParentSurveyModule.SurveyModule, this.DatabaseFieldName))
                                {
                                    // "Attribute" lists every individual criterion. Any other
                                    // grouping field name gets the higher-level headings instead.
                                    if (this.DatabaseFieldName == "Attribute")
                                    {

                                        #region ***KEY COMPONENT ATTRIBUTES***

                                        // KEY COMPONENT 1 - WALL STRUCTURES
                                        MappedColumnNameCollection colKeyComponent001 = new MappedColumnNameCollection();
                                        // Each criterion maps role names such as
                                        // TotalCostFieldName to real column names. Consumers look
                                        // columns up by these role keys, so the keys must be
                                        // spelled exactly as shown.
                                        colKeyComponent001.Add(new MappedColumnName("TotalCostFieldName", "DH2Key1Cost"));
                                        // Each key component pairs a total cost column with a
                                        // minimum cost column of the same number, here DH2Key1Cost
                                        // and DH2Key1MinimumCost; renumbering one name without the
                                        // other would make the two roles describe different
                                        // components.
                                        colKeyComponent001.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key1MinimumCost"));
                                        // The compliant role names the bare DH2Key1 column with no
                                        // suffix, whereas the thermal comfort entries further down
                                        // use compliance names that end in Compliant.
                                        colKeyComponent001.Add(new MappedColumnName("CompliantFieldName", "DH2Key1"));
                                        // The age column puts the number after Age (DH2KeyAge1),
                                        // not after Key as the cost columns do, so adding a
                                        // component means following two naming patterns at once.
                                        colKeyComponent001.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge1"));
                                        // The poor column follows the same Poor-then-number
                                        // pattern. Only the fourteen state-of-repair entries in
                                        // this list carry AgeFieldName and PoorFieldName; every
                                        // later entry maps three roles, so code that needs an age
                                        // column can count on it only for those fourteen.
                                        colKeyComponent001.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor1"));
                                        // The first argument is the long "Heading - Item" text and
                                        // the second is the short item text, which follows the
                                        // same pattern as every entry below.
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Wall Structure", @"Wall Structure", colKeyComponent001));


                                        // KEY COMPONENT 2 - WALL FINISH
                                        MappedColumnNameCollection colKeyComponent002 = new MappedColumnNameCollection();
                                        // Component 2 repeats the five-role layout with the digit
                                        // 2 in each column name, in the same places the digit 1
                                        // sits for component 1.
                                        colKeyComponent002.Add(new MappedColumnName("TotalCostFieldName", "DH2Key2Cost"));
                                        colKeyComponent002.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key2MinimumCost"));
                                        colKeyComponent002.Add(new MappedColumnName("CompliantFieldName", "DH2Key2"));
                                        colKeyComponent002.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge2"));
                                        colKeyComponent002.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor2"));
                                        // The long text repeats the "State of Repair - Key
                                        // Components" heading for each of the eleven key
                                        // components, while the short text keeps only the item
                                        // name, so two entries can be told apart by the short text
                                        // alone.
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Wall Finish", @"Wall Finish", colKeyComponent002));

                                        // KEY COMPONENT 3 - ROOF STRUCTURE
                                        MappedColumnNameCollection colKeyComponent003 = new MappedColumnNameCollection();
                                        // Roof structure is the third of the 52 entries this
                                        // Attribute list builds; the order of these Add calls is
                                        // the order of the returned list, so moving a block moves
                                        // the entry.
                                        colKeyComponent003.Add(new MappedColumnName("TotalCostFieldName", "DH2Key3Cost"));
                                        colKeyComponent003.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key3MinimumCost"));
                                        colKeyComponent003.Add(new MappedColumnName("CompliantFieldName", "DH2Key3"));
                                        colKeyComponent003.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge3"));
                                        colKeyComponent003.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor3"));
                                        // Unlike the query paths, which sort in SQL, these fixed
                                        // lists are never sorted after the Adds, so entries stay
                                        // grouped by heading rather than in alphabetical order.
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Roof Structure", @"Roof Structure", colKeyComponent003));

                                        // KEY COMPONENT 4 - ROOF COVERING
                                        MappedColumnNameCollection colKeyComponent004 = new MappedColumnNameCollection();
                                        // Each component gets its own new collection, so no two
                                        // entries share a mapping object and changing one entry's
                                        // columns leaves every other entry as it was.
                                        colKeyComponent004.Add(new MappedColumnName("TotalCostFieldName", "DH2Key4Cost"));
                                        colKeyComponent004.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key4MinimumCost"));
                                        colKeyComponent004.Add(new MappedColumnName("CompliantFieldName", "DH2Key4"));
                                        colKeyComponent004.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge4"));
                                        colKeyComponent004.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor4"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Roof Covering", @"Roof Covering", colKeyComponent004));

                                        // KEY COMPONENT 5 - CHIMNEYS
                                        MappedColumnNameCollection colKeyComponent005 = new MappedColumnNameCollection();
                                        // Every column name is written out in full rather than
                                        // computed from a counter, so inserting a new component
                                        // between two others does not renumber the columns of the
                                        // ones after it.
                                        colKeyComponent005.Add(new MappedColumnName("TotalCostFieldName", "DH2Key5Cost"));
                                        colKeyComponent005.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key5MinimumCost"));
                                        colKeyComponent005.Add(new MappedColumnName("CompliantFieldName", "DH2Key5"));
                                        colKeyComponent005.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge5"));
                                        colKeyComponent005.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor5"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Chimneys", @"Chimneys", colKeyComponent005));

                                        // KEY COMPONENT 6 - WINDOWS
                                        MappedColumnNameCollection colKeyComponent006 = new MappedColumnNameCollection();
                                        // Windows uses the number 6 in all five column names; the
                                        // role keys stay the same from block to block, and only
                                        // the column names change.
                                        colKeyComponent006.Add(new MappedColumnName("TotalCostFieldName", "DH2Key6Cost"));
                                        colKeyComponent006.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key6MinimumCost"));
                                        colKeyComponent006.Add(new MappedColumnName("CompliantFieldName", "DH2Key6"));
                                        colKeyComponent006.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge6"));
                                        colKeyComponent006.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor6"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Windows", @"Windows", colKeyComponent006));

                                        // KEY COMPONENT 7 - EXTERNAL DOORS
                                        MappedColumnNameCollection colKeyComponent007 = new MappedColumnNameCollection();
                                        // The local variable name colKeyComponent007 has no effect
                                        // on the entry; only the column names tie the entry to the
                                        // stored data.
                                        colKeyComponent007.Add(new MappedColumnName("TotalCostFieldName", "DH2Key7Cost"));
                                        colKeyComponent007.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key7MinimumCost"));
                                        colKeyComponent007.Add(new MappedColumnName("CompliantFieldName", "DH2Key7"));
                                        colKeyComponent007.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge7"));
                                        colKeyComponent007.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor7"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - External Doors", @"External Doors", colKeyComponent007));

                                        // KEY COMPONENT 8 - BOILER / FIRES
                                        MappedColumnNameCollection colKeyComponent008 = new MappedColumnNameCollection();
                                        // Component 8 maps the DH2Key8 columns; the comment above
                                        // says boiler / fires, but the text added below reads Gas
                                        // Boilers/Fires, and that text is what the entry holds.
                                        colKeyComponent008.Add(new MappedColumnName("TotalCostFieldName", "DH2Key8Cost"));
                                        colKeyComponent008.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key8MinimumCost"));
                                        colKeyComponent008.Add(new MappedColumnName("CompliantFieldName", "DH2Key8"));
                                        colKeyComponent008.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge8"));
                                        colKeyComponent008.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor8"));
                                        // The slash is ordinary text and needs no escaping in
                                        // either a verbatim or a regular string literal.
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Gas Boilers/Fires", @"Gas Boilers/Fires", colKeyComponent008));

                                        // KEY COMPONENT 9 - STORAGE HEATERS
                                        MappedColumnNameCollection colKeyComponent009 = new MappedColumnNameCollection();
                                        // Storage heaters, component 9, is the last key component
                                        // with a single-digit number.
                                        colKeyComponent009.Add(new MappedColumnName("TotalCostFieldName", "DH2Key9Cost"));
                                        colKeyComponent009.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key9MinimumCost"));
                                        colKeyComponent009.Add(new MappedColumnName("CompliantFieldName", "DH2Key9"));
                                        colKeyComponent009.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge9"));
                                        colKeyComponent009.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor9"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Storage Heaters", @"Storage Heaters", colKeyComponent009));

                                        // KEY COMPONENT 10 - ELECTRICS
                                        MappedColumnNameCollection colKeyComponent010 = new MappedColumnNameCollection();
                                        // Component numbers reach two digits here, so DH2Key10Cost
                                        // is a different column from DH2Key1Cost even though one
                                        // name begins with the other; names have to be matched
                                        // whole.
                                        colKeyComponent010.Add(new MappedColumnName("TotalCostFieldName", "DH2Key10Cost"));
                                        colKeyComponent010.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key10MinimumCost"));
                                        colKeyComponent010.Add(new MappedColumnName("CompliantFieldName", "DH2Key10"));
                                        colKeyComponent010.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge10"));
                                        colKeyComponent010.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor10"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Electrics", @"Electrics", colKeyComponent010));

                                        // KEY COMPONENT 11 - GAS SYSTEM
                                        MappedColumnNameCollection colKeyComponent011 = new MappedColumnNameCollection();
                                        // Gas system, component 11, is the last key component; the
                                        // next block starts its own numbering again at 1 under the
                                        // Other prefix.
                                        colKeyComponent011.Add(new MappedColumnName("TotalCostFieldName", "DH2Key11Cost"));
                                        colKeyComponent011.Add(new MappedColumnName("MinimumCostFieldName", "DH2Key11MinimumCost"));
                                        colKeyComponent011.Add(new MappedColumnName("CompliantFieldName", "DH2Key11"));
                                        colKeyComponent011.Add(new MappedColumnName("AgeFieldName", "DH2KeyAge11"));
                                        colKeyComponent011.Add(new MappedColumnName("PoorFieldName", "DH2KeyPoor11"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Key Components - Gas System", @"Gas System", colKeyComponent011));

                                        // OTHER COMPONENT 1 - KITCHEN
                                        MappedColumnNameCollection colOtherComponent001 = new MappedColumnNameCollection();
                                        // Other components have their own prefix and restart at 1,
                                        // so DH2Other1Cost and DH2Key1Cost are separate columns
                                        // although both carry the number 1.
                                        colOtherComponent001.Add(new MappedColumnName("TotalCostFieldName", "DH2Other1Cost"));
                                        colOtherComponent001.Add(new MappedColumnName("MinimumCostFieldName", "DH2Other1MinimumCost"));
                                        colOtherComponent001.Add(new MappedColumnName("CompliantFieldName", "DH2Other1"));
                                        // For other components the age and poor columns also put
                                        // the number last, as DH2OtherAge1 and DH2OtherPoor1.
                                        colOtherComponent001.Add(new MappedColumnName("AgeFieldName", "DH2OtherAge1"));
                                        colOtherComponent001.Add(new MappedColumnName("PoorFieldName", "DH2OtherPoor1"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Other Components - Kitchen", @"Kitchen", colOtherComponent001));

                                        // OTHER COMPONENT 2 - BATHROOM
                                        MappedColumnNameCollection colOtherComponent002 = new MappedColumnNameCollection();
                                        // Bathroom is other component 2; its long text uses the
                                        // "State of Repair - Other Components" heading instead of
                                        // Key Components, which is the only thing that separates
                                        // the two groups in the text.
                                        colOtherComponent002.Add(new MappedColumnName("TotalCostFieldName", "DH2Other2Cost"));
                                        colOtherComponent002.Add(new MappedColumnName("MinimumCostFieldName", "DH2Other2MinimumCost"));
                                        colOtherComponent002.Add(new MappedColumnName("CompliantFieldName", "DH2Other2"));
                                        colOtherComponent002.Add(new MappedColumnName("AgeFieldName", "DH2OtherAge2"));
                                        colOtherComponent002.Add(new MappedColumnName("PoorFieldName", "DH2OtherPoor2"));
                                        objFieldValues.Add(new FieldValue("State of Repair - Other Components - Bathroom", @"Bathroom", colOtherComponent002));

                                        // OTHER COMPONENT 3 - CENTRAL HEATING / BOILER DISTRIBUTION SYSTEM
                                        MappedColumnNameCollection colOtherComponent003 = new MappedColumnNameCollection();
                                        // The third other component closes the fourteen
                                        // state-of-repair entries; everything after it in this
                                        // list maps fewer roles.
                                        colOtherComponent003.Add(new MappedColumnName("TotalCostFieldName", "DH2Other3Cost"));
                                        colOtherComponent003.Add(new MappedColumnName("MinimumCostFieldName", "DH2Other3MinimumCost"));
                                        colOtherComponent003.Add(new MappedColumnName("CompliantFieldName", "DH2Other3"));
                                        colOtherComponent003.Add(new MappedColumnName("AgeFieldName", "DH2OtherAge3"));
                                        colOtherComponent003.Add(new MappedColumnName("PoorFieldName", "DH2OtherPoor3"));
                                        // Both the long and the short text keep the slash form
                                        // Central Heating/Boiler Distribution, in the same style
                                        // as Gas Boilers/Fires above.
                                        objFieldValues.Add(new FieldValue("State of Repair - Other Components - Central Heating/Boiler Distribution", @"Central Heating/Boiler Distribution", colOtherComponent003));

                                        #endregion

                                        #region ***MODERN FACILITIES AND SERVICES ATTRIBUTES***

                                        // Kitchen 20 years old or less
                                        MappedColumnNameCollection colModernFacilitiesAndServices001 = new MappedColumnNameCollection();
                                        // Modern facilities criteria carry only cost and
                                        // compliance columns. They have no age or poor-condition
                                        // columns, unlike the key components above.
                                        colModernFacilitiesAndServices001.Add(new MappedColumnName("TotalCostFieldName", "DH3_1Cost"));
                                        // In this section the criterion number follows an
                                        // underscore (DH3_1), unlike the Key and Other numbering
                                        // above, and the minimum cost column adds MinimumCost
                                        // after that number.
                                        colModernFacilitiesAndServices001.Add(new MappedColumnName("MinimumCostFieldName", "DH3_1MinimumCost"));
                                        // The compliant column is the bare DH3_1 with no suffix,
                                        // as in the state-of-repair entries.
                                        colModernFacilitiesAndServices001.Add(new MappedColumnName("CompliantFieldName", "DH3_1"));
                                        // The 20-year limit lives only in the text; no column name
                                        // carries an age, so rewording the text does not change
                                        // which columns the entry reads.
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Kitchen Less than/or 20 Years Old", @"Kitchen Less than/or 20 Years Old", colModernFacilitiesAndServices001));

                                        // Kitchen has adequate space for entire houshold to sit and eat
                                        MappedColumnNameCollection colModernFacilitiesAndServices002 = new MappedColumnNameCollection();
                                        // Criterion 2 maps the DH3_2 columns. The comment above
                                        // puts the test in other words than the text added below,
                                        // and only the text goes into the entry.
                                        colModernFacilitiesAndServices002.Add(new MappedColumnName("TotalCostFieldName", "DH3_2Cost"));
                                        colModernFacilitiesAndServices002.Add(new MappedColumnName("MinimumCostFieldName", "DH3_2MinimumCost"));
                                        colModernFacilitiesAndServices002.Add(new MappedColumnName("CompliantFieldName", "DH3_2"));
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Kitchen Space and Layout Adequate", @"Kitchen Space and Layout Adequate", colModernFacilitiesAndServices002));

                                        // Bathroom 30 years old or less
                                        MappedColumnNameCollection colModernFacilitiesAndServices003 = new MappedColumnNameCollection();
                                        // Criterion 3 pairs with the DH3_3 columns; as with the
                                        // kitchen entry, the 30-year figure appears only in the
                                        // text strings.
                                        colModernFacilitiesAndServices003.Add(new MappedColumnName("TotalCostFieldName", "DH3_3Cost"));
                                        colModernFacilitiesAndServices003.Add(new MappedColumnName("MinimumCostFieldName", "DH3_3MinimumCost"));
                                        colModernFacilitiesAndServices003.Add(new MappedColumnName("CompliantFieldName", "DH3_3"));
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Bathroom Less than/or 30 Years Old", @"Bathroom Less than/or 30 Years Old", colModernFacilitiesAndServices003));

                                        // Bathroom and WC conveniently located
                                        MappedColumnNameCollection colModernFacilitiesAndServices004 = new MappedColumnNameCollection();
                                        // Criterion 4 maps DH3_4. These modern facilities entries
                                        // carry cost, minimum cost and compliance only, so they
                                        // have no age column even though the state-of-repair
                                        // kitchen and bathroom entries above do.
                                        colModernFacilitiesAndServices004.Add(new MappedColumnName("TotalCostFieldName", "DH3_4Cost"));
                                        colModernFacilitiesAndServices004.Add(new MappedColumnName("MinimumCostFieldName", "DH3_4MinimumCost"));
                                        colModernFacilitiesAndServices004.Add(new MappedColumnName("CompliantFieldName", "DH3_4"));
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Bathroom and WC Location Adequate", @"Bathroom and WC Location Adequate", colModernFacilitiesAndServices004));


                                        // Noise insulation
                                        MappedColumnNameCollection colModernFacilitiesAndServices005 = new MappedColumnNameCollection();
                                        // Noise insulation, criterion 5, keeps the same three-role
                                        // layout and DH3_ numbering.
                                        colModernFacilitiesAndServices005.Add(new MappedColumnName("TotalCostFieldName", "DH3_5Cost"));
                                        colModernFacilitiesAndServices005.Add(new MappedColumnName("MinimumCostFieldName", "DH3_5MinimumCost"));
                                        colModernFacilitiesAndServices005.Add(new MappedColumnName("CompliantFieldName", "DH3_5"));
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Noise Insulation Adequate", @"Noise Insulation Adequate", colModernFacilitiesAndServices005));

                                        // Entrance area - either inside the home or communal
                                        MappedColumnNameCollection colModernFacilitiesAndServices006 = new MappedColumnNameCollection();
                                        // Criterion 6 is the last of the six modern facilities
                                        // entries and maps the DH3_6 columns.
                                        colModernFacilitiesAndServices006.Add(new MappedColumnName("TotalCostFieldName", "DH3_6Cost"));
                                        colModernFacilitiesAndServices006.Add(new MappedColumnName("MinimumCostFieldName", "DH3_6MinimumCost"));
                                        colModernFacilitiesAndServices006.Add(new MappedColumnName("CompliantFieldName", "DH3_6"));
                                        // The text names a communal entrance area while the
                                        // comment above also allows one inside the home; the text
                                        // is what the entry carries.
                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services - Communal Entrance Area Size and Layout Adequate", @"Communal Entrance Area Size and Layout Adequate", colModernFacilitiesAndServices006));


                                        #endregion

                                        #region ***THERMAL COMFORT ATTRIBUTES***

                                        // The three thermal comfort entries use the DH4_ prefix
                                        // with an underscore before the number, like the modern
                                        // facilities entries.
                                        MappedColumnNameCollection colThermalComfortAttributes001 = new MappedColumnNameCollection();
                                        // Total and minimum cost are separate columns here,
                                        // DH4_1Cost and DH4_1MinimumCost, unlike the severe risk
                                        // entries further down.
                                        colThermalComfortAttributes001.Add(new MappedColumnName("TotalCostFieldName", "DH4_1Cost"));
                                        colThermalComfortAttributes001.Add(new MappedColumnName("MinimumCostFieldName", "DH4_1MinimumCost"));
                                        // Thermal comfort compliance columns end in "Compliant",
                                        // whereas the state-of-repair ones above do not.
                                        colThermalComfortAttributes001.Add(new MappedColumnName("CompliantFieldName", "DH4_1Compliant"));
                                        // The long text uses the heading "Thermal Comfort"
                                        // followed by the item, the same "Heading - Item" form the
                                        // other sections use.
                                        objFieldValues.Add(new FieldValue("Thermal Comfort - Heating System", @"Heating System", colThermalComfortAttributes001));

                                        //INSULATION APPROVED METHOD WALLS
                                        MappedColumnNameCollection colThermalComfortAttributes002 = new MappedColumnNameCollection();
                                        // Criterion 2 maps the DH4_2 columns and keeps the
                                        // Compliant suffix on its compliance column.
                                        colThermalComfortAttributes002.Add(new MappedColumnName("TotalCostFieldName", "DH4_2Cost"));
                                        colThermalComfortAttributes002.Add(new MappedColumnName("MinimumCostFieldName", "DH4_2MinimumCost"));
                                        colThermalComfortAttributes002.Add(new MappedColumnName("CompliantFieldName", "DH4_2Compliant"));
                                        // This text is written without the @ prefix used on most
                                        // entries; with no backslashes in it, the string is the
                                        // same either way.
                                        objFieldValues.Add(new FieldValue("Thermal Comfort - Wall Type", "Wall Type", colThermalComfortAttributes002));

                                        //INSULATION APPROVED METHOD LOFT
                                        MappedColumnNameCollection colThermalComfortAttributes003 = new MappedColumnNameCollection();
                                        // Criterion 3 maps the DH4_3 columns and is the last
                                        // thermal comfort entry.
                                        colThermalComfortAttributes003.Add(new MappedColumnName("TotalCostFieldName", "DH4_3Cost"));
                                        colThermalComfortAttributes003.Add(new MappedColumnName("MinimumCostFieldName", "DH4_3MinimumCost"));
                                        colThermalComfortAttributes003.Add(new MappedColumnName("CompliantFieldName", "DH4_3Compliant"));
                                        // The comment above names the loft while the text says
                                        // Roof Insulation; only the text goes into the entry.
                                        objFieldValues.Add(new FieldValue("Thermal Comfort - Roof Insulation", @"Roof Insulation", colThermalComfortAttributes003));


                                        #endregion

                                        #region ***HHSRS SEVERE RISK ATTRIBUTES***

                                        // The severe risk entries use R columns with no DH prefix,
                                        // numbered by group and item: R1_1 to R1_10, R2_1 to R2_4,
                                        // R3_1 to R3_4 and R4_1 to R4_11, 29 in all, the same 29
                                        // hazards the IsHhsrsAttributeField branch lists.
                                        MappedColumnNameCollection colSevereRisks001 = new MappedColumnNameCollection();
                                        // The name R1_1Cost also appears in the
                                        // IsWhqsAttributeField and IsHhsrsAttributeField branches;
                                        // which criterion it stands for depends on which
                                        // classification check matched, not on the name.
                                        colSevereRisks001.Add(new MappedColumnName("TotalCostFieldName", "R1_1Cost"));
                                        // In this group the minimum cost role names the same
                                        // column as the total cost role, so asking for either role
                                        // gives R1_1Cost.
                                        colSevereRisks001.Add(new MappedColumnName("MinimumCostFieldName", "R1_1Cost"));
                                        // Compliance uses the Compliant suffix, R1_1Compliant,
                                        // which is also the column the IsHhsrsAttributeField
                                        // branch maps for damp and mould growth.
                                        colSevereRisks001.Add(new MappedColumnName("CompliantFieldName", "R1_1Compliant"));
                                        // The long text starts with the group, Physiological
                                        // Requirements, rather than with HHSRS Severe Risks, the
                                        // name the heading-level list uses for this whole section.
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Damp and Mould Growth", @"Damp and Mould Growth", colSevereRisks001));

                                        // Group 1 item 2; every column name in the block carries
                                        // R1_2.
                                        MappedColumnNameCollection colSevereRisks002 = new MappedColumnNameCollection();
                                        colSevereRisks002.Add(new MappedColumnName("TotalCostFieldName", "R1_2Cost"));
                                        // Minimum and total cost again share one column, R1_2Cost,
                                        // as they do in each of the 29 severe risk entries.
                                        colSevereRisks002.Add(new MappedColumnName("MinimumCostFieldName", "R1_2Cost"));
                                        colSevereRisks002.Add(new MappedColumnName("CompliantFieldName", "R1_2Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Excess Cold", @"Excess Cold", colSevereRisks002));

                                        // Group 1 item 3 maps the R1_3 columns.
                                        MappedColumnNameCollection colSevereRisks003 = new MappedColumnNameCollection();
                                        colSevereRisks003.Add(new MappedColumnName("TotalCostFieldName", "R1_3Cost"));
                                        colSevereRisks003.Add(new MappedColumnName("MinimumCostFieldName", "R1_3Cost"));
                                        colSevereRisks003.Add(new MappedColumnName("CompliantFieldName", "R1_3Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Excess Heat", @"Excess Heat", colSevereRisks003));

                                        // Group 1 item 4; the short text keeps the bracketed "(and
                                        // MMF)" part exactly as written in the long text.
                                        MappedColumnNameCollection colSevereRisks004 = new MappedColumnNameCollection();
                                        colSevereRisks004.Add(new MappedColumnName("TotalCostFieldName", "R1_4Cost"));
                                        colSevereRisks004.Add(new MappedColumnName("MinimumCostFieldName", "R1_4Cost"));
                                        colSevereRisks004.Add(new MappedColumnName("CompliantFieldName", "R1_4Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Asbestos (and MMF)", @"Asbestos (and MMF)", colSevereRisks004));

                                        // Group 1 item 5 maps the R1_5 columns.
                                        MappedColumnNameCollection colSevereRisks005 = new MappedColumnNameCollection();
                                        colSevereRisks005.Add(new MappedColumnName("TotalCostFieldName", "R1_5Cost"));
                                        colSevereRisks005.Add(new MappedColumnName("MinimumCostFieldName", "R1_5Cost"));
                                        colSevereRisks005.Add(new MappedColumnName("CompliantFieldName", "R1_5Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Biocides", @"Biocides", colSevereRisks005));

                                        // Group 1 item 6 has the longest short text in this group;
                                        // it is stored whole, with no trimming.
                                        MappedColumnNameCollection colSevereRisks006 = new MappedColumnNameCollection();
                                        colSevereRisks006.Add(new MappedColumnName("TotalCostFieldName", "R1_6Cost"));
                                        colSevereRisks006.Add(new MappedColumnName("MinimumCostFieldName", "R1_6Cost"));
                                        colSevereRisks006.Add(new MappedColumnName("CompliantFieldName", "R1_6Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Carbon Monoxide and Fuel Combustion Products", @"Carbon Monoxide and Fuel Combustion Products", colSevereRisks006));

                                        // Group 1 item 7 maps the R1_7 columns.
                                        MappedColumnNameCollection colSevereRisks007 = new MappedColumnNameCollection();
                                        colSevereRisks007.Add(new MappedColumnName("TotalCostFieldName", "R1_7Cost"));
                                        colSevereRisks007.Add(new MappedColumnName("MinimumCostFieldName", "R1_7Cost"));
                                        colSevereRisks007.Add(new MappedColumnName("CompliantFieldName", "R1_7Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Lead", @"Lead", colSevereRisks007));

                                        // Group 1 item 8 maps the R1_8 columns.
                                        MappedColumnNameCollection colSevereRisks008 = new MappedColumnNameCollection();
                                        colSevereRisks008.Add(new MappedColumnName("TotalCostFieldName", "R1_8Cost"));
                                        colSevereRisks008.Add(new MappedColumnName("MinimumCostFieldName", "R1_8Cost"));
                                        colSevereRisks008.Add(new MappedColumnName("CompliantFieldName", "R1_8Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Radiation", @"Radiation", colSevereRisks008));

                                        // Group 1 item 9 maps the R1_9 columns.
                                        MappedColumnNameCollection colSevereRisks009 = new MappedColumnNameCollection();
                                        colSevereRisks009.Add(new MappedColumnName("TotalCostFieldName", "R1_9Cost"));
                                        colSevereRisks009.Add(new MappedColumnName("MinimumCostFieldName", "R1_9Cost"));
                                        colSevereRisks009.Add(new MappedColumnName("CompliantFieldName", "R1_9Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Uncombusted Fuel Gas", @"Uncombusted Fuel Gas", colSevereRisks009));

                                        // Item 10 is the last of group 1 and its only two-digit
                                        // item, so R1_10Cost and R1_1Cost differ only by a
                                        // trailing 0.
                                        MappedColumnNameCollection colSevereRisks010 = new MappedColumnNameCollection();
                                        colSevereRisks010.Add(new MappedColumnName("TotalCostFieldName", "R1_10Cost"));
                                        colSevereRisks010.Add(new MappedColumnName("MinimumCostFieldName", "R1_10Cost"));
                                        colSevereRisks010.Add(new MappedColumnName("CompliantFieldName", "R1_10Compliant"));
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Volatile Organic Compounds", @"Volatile Organic Compounds", colSevereRisks010));

                                        // Group 2 starts its items again at 1, so R2_1 follows
                                        // R1_10, and the long text heading changes to
                                        // Psychological Requirements.
                                        MappedColumnNameCollection colSevereRisks011 = new MappedColumnNameCollection();
                                        colSevereRisks011.Add(new MappedColumnName("TotalCostFieldName", "R2_1Cost"));
                                        colSevereRisks011.Add(new MappedColumnName("MinimumCostFieldName", "R2_1Cost"));
                                        colSevereRisks011.Add(new MappedColumnName("CompliantFieldName", "R2_1Compliant"));
                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Crowding and Space", @"Crowding and Space", colSevereRisks011));

                                        // Group 2 item 2 maps the R2_2 columns.
                                        MappedColumnNameCollection colSevereRisks012 = new MappedColumnNameCollection();
                                        colSevereRisks012.Add(new MappedColumnName("TotalCostFieldName", "R2_2Cost"));
                                        colSevereRisks012.Add(new MappedColumnName("MinimumCostFieldName", "R2_2Cost"));
                                        colSevereRisks012.Add(new MappedColumnName("CompliantFieldName", "R2_2Compliant"));
                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Entry by Intruders", @"Entry by Intruders", colSevereRisks012));

                                        // Group 2 item 3 maps the R2_3 columns.
                                        MappedColumnNameCollection colSevereRisks013 = new MappedColumnNameCollection();
                                        colSevereRisks013.Add(new MappedColumnName("TotalCostFieldName", "R2_3Cost"));
                                        colSevereRisks013.Add(new MappedColumnName("MinimumCostFieldName", "R2_3Cost"));
                                        colSevereRisks013.Add(new MappedColumnName("CompliantFieldName", "R2_3Compliant"));
                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Lighting", @"Lighting", colSevereRisks013));

                                        // Group 2 item 4 is the last of its four entries.
                                        MappedColumnNameCollection colSevereRisks014 = new MappedColumnNameCollection();
                                        colSevereRisks014.Add(new MappedColumnName("TotalCostFieldName", "R2_4Cost"));
                                        colSevereRisks014.Add(new MappedColumnName("MinimumCostFieldName", "R2_4Cost"));
                                        colSevereRisks014.Add(new MappedColumnName("CompliantFieldName", "R2_4Compliant"));
                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Noise", @"Noise", colSevereRisks014));

                                        // Group 3 begins with R3_1 under the Protection against
                                        // Infection heading and has four items.
                                        MappedColumnNameCollection colSevereRisks015 = new MappedColumnNameCollection();
                                        colSevereRisks015.Add(new MappedColumnName("TotalCostFieldName", "R3_1Cost"));
                                        colSevereRisks015.Add(new MappedColumnName("MinimumCostFieldName", "R3_1Cost"));
                                        colSevereRisks015.Add(new MappedColumnName("CompliantFieldName", "R3_1Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Infection - Domestic Hygiene, Pest and Refuse", @"Domestic Hygiene, Pest and Refuse", colSevereRisks015));

                                        // Group 3 item 2 maps the R3_2 columns.
                                        MappedColumnNameCollection colSevereRisks016 = new MappedColumnNameCollection();
                                        colSevereRisks016.Add(new MappedColumnName("TotalCostFieldName", "R3_2Cost"));
                                        colSevereRisks016.Add(new MappedColumnName("MinimumCostFieldName", "R3_2Cost"));
                                        colSevereRisks016.Add(new MappedColumnName("CompliantFieldName", "R3_2Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Infection - Food Safety", @"Food Safety", colSevereRisks016));

                                        // Group 3 item 3 maps the R3_3 columns.
                                        MappedColumnNameCollection colSevereRisks017 = new MappedColumnNameCollection();
                                        colSevereRisks017.Add(new MappedColumnName("TotalCostFieldName", "R3_3Cost"));
                                        colSevereRisks017.Add(new MappedColumnName("MinimumCostFieldName", "R3_3Cost"));
                                        colSevereRisks017.Add(new MappedColumnName("CompliantFieldName", "R3_3Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Infection - Personal Hygiene, Sanitation and Drainage", @"Personal Hygiene, Sanitation and Drainage", colSevereRisks017));

                                        // Group 3 item 4 closes the group.
                                        MappedColumnNameCollection colSevereRisks018 = new MappedColumnNameCollection();
                                        colSevereRisks018.Add(new MappedColumnName("TotalCostFieldName", "R3_4Cost"));
                                        colSevereRisks018.Add(new MappedColumnName("MinimumCostFieldName", "R3_4Cost"));
                                        colSevereRisks018.Add(new MappedColumnName("CompliantFieldName", "R3_4Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Infection - Water Supply for Domestic Purposes", @"Water Supply for Domestic Purposes", colSevereRisks018));

                                        // Group 4 begins with R4_1 under Protection against
                                        // Accidents; with eleven items it is the largest of the
                                        // four groups.
                                        MappedColumnNameCollection colSevereRisks019 = new MappedColumnNameCollection();
                                        colSevereRisks019.Add(new MappedColumnName("TotalCostFieldName", "R4_1Cost"));
                                        colSevereRisks019.Add(new MappedColumnName("MinimumCostFieldName", "R4_1Cost"));
                                        colSevereRisks019.Add(new MappedColumnName("CompliantFieldName", "R4_1Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls associated with Baths, etc", @"Falls associated with Baths, etc", colSevereRisks019));

                                        // Group 4 item 2 maps the R4_2 columns.
                                        MappedColumnNameCollection colSevereRisks020 = new MappedColumnNameCollection();
                                        colSevereRisks020.Add(new MappedColumnName("TotalCostFieldName", "R4_2Cost"));
                                        colSevereRisks020.Add(new MappedColumnName("MinimumCostFieldName", "R4_2Cost"));
                                        colSevereRisks020.Add(new MappedColumnName("CompliantFieldName", "R4_2Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls on the Level", @"Falls on the Level", colSevereRisks020));

                                        // Group 4 item 3 maps the R4_3 columns.
                                        MappedColumnNameCollection colSevereRisks021 = new MappedColumnNameCollection();
                                        colSevereRisks021.Add(new MappedColumnName("TotalCostFieldName", "R4_3Cost"));
                                        colSevereRisks021.Add(new MappedColumnName("MinimumCostFieldName", "R4_3Cost"));
                                        colSevereRisks021.Add(new MappedColumnName("CompliantFieldName", "R4_3Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls associated with Stairs and Steps", @"Falls associated with Stairs and Steps", colSevereRisks021));

                                        // Group 4 item 4 maps the R4_4 columns.
                                        MappedColumnNameCollection colSevereRisks022 = new MappedColumnNameCollection();
                                        colSevereRisks022.Add(new MappedColumnName("TotalCostFieldName", "R4_4Cost"));
                                        colSevereRisks022.Add(new MappedColumnName("MinimumCostFieldName", "R4_4Cost"));
                                        colSevereRisks022.Add(new MappedColumnName("CompliantFieldName", "R4_4Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls between Levels", @"Falls between Levels", colSevereRisks022));

                                        // Group 4 item 5 maps the R4_5 columns.
                                        MappedColumnNameCollection colSevereRisks023 = new MappedColumnNameCollection();
                                        colSevereRisks023.Add(new MappedColumnName("TotalCostFieldName", "R4_5Cost"));
                                        colSevereRisks023.Add(new MappedColumnName("MinimumCostFieldName", "R4_5Cost"));
                                        colSevereRisks023.Add(new MappedColumnName("CompliantFieldName", "R4_5Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Electrical Hazards", @"Electrical Hazards", colSevereRisks023));

                                        // Group 4 item 6 maps the R4_6 columns.
                                        MappedColumnNameCollection colSevereRisks024 = new MappedColumnNameCollection();
                                        colSevereRisks024.Add(new MappedColumnName("TotalCostFieldName", "R4_6Cost"));
                                        colSevereRisks024.Add(new MappedColumnName("MinimumCostFieldName", "R4_6Cost"));
                                        colSevereRisks024.Add(new MappedColumnName("CompliantFieldName", "R4_6Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Fire", @"Fire", colSevereRisks024));

                                        // Group 4 item 7 maps the R4_7 columns.
                                        MappedColumnNameCollection colSevereRisks025 = new MappedColumnNameCollection();
                                        colSevereRisks025.Add(new MappedColumnName("TotalCostFieldName", "R4_7Cost"));
                                        colSevereRisks025.Add(new MappedColumnName("MinimumCostFieldName", "R4_7Cost"));
                                        colSevereRisks025.Add(new MappedColumnName("CompliantFieldName", "R4_7Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Hot Surfaces and Materials", @"Hot Surfaces and Materials", colSevereRisks025));

                                        // Group 4 item 8 maps the R4_8 columns.
                                        MappedColumnNameCollection colSevereRisks026 = new MappedColumnNameCollection();
                                        colSevereRisks026.Add(new MappedColumnName("TotalCostFieldName", "R4_8Cost"));
                                        colSevereRisks026.Add(new MappedColumnName("MinimumCostFieldName", "R4_8Cost"));
                                        colSevereRisks026.Add(new MappedColumnName("CompliantFieldName", "R4_8Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Collision and Entrapment", @"Collision and Entrapment", colSevereRisks026));

                                        // Group 4 item 9 maps the R4_9 columns.
                                        MappedColumnNameCollection colSevereRisks027 = new MappedColumnNameCollection();
                                        colSevereRisks027.Add(new MappedColumnName("TotalCostFieldName", "R4_9Cost"));
                                        colSevereRisks027.Add(new MappedColumnName("MinimumCostFieldName", "R4_9Cost"));
                                        colSevereRisks027.Add(new MappedColumnName("CompliantFieldName", "R4_9Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Explosions", @"Explosions", colSevereRisks027));

                                        // Group 4 item 10 brings back two-digit numbering, so
                                        // R4_10Cost and R4_1Cost differ only by a trailing 0.
                                        MappedColumnNameCollection colSevereRisks028 = new MappedColumnNameCollection();
                                        colSevereRisks028.Add(new MappedColumnName("TotalCostFieldName", "R4_10Cost"));
                                        colSevereRisks028.Add(new MappedColumnName("MinimumCostFieldName", "R4_10Cost"));
                                        colSevereRisks028.Add(new MappedColumnName("CompliantFieldName", "R4_10Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Ergonomics", @"Ergonomics", colSevereRisks028));

                                        // R4_11 is the 29th and last severe risk entry and the
                                        // last of the 52 entries in this Attribute list.
                                        MappedColumnNameCollection colSevereRisks029 = new MappedColumnNameCollection();
                                        colSevereRisks029.Add(new MappedColumnName("TotalCostFieldName", "R4_11Cost"));
                                        colSevereRisks029.Add(new MappedColumnName("MinimumCostFieldName", "R4_11Cost"));
                                        colSevereRisks029.Add(new MappedColumnName("CompliantFieldName", "R4_11Compliant"));
                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Structural Collapse and Failing Elements", @"Structural Collapse and Failing Elements", colSevereRisks029));

                                        #endregion


                                    }
                                    else
                                    {

                                        // HHSRS SEVERE RISKS ATTRIBUTE
                                        MappedColumnNameCollection colDecentHomesAttributes000 = new MappedColumnNameCollection();
                                        // At heading level each entry maps one section's total,
                                        // minimum and compliance columns: DH1 for severe risks,
                                        // DH2 for state of repair, DH3 for modern facilities and
                                        // DH4 for thermal comfort.
                                        colDecentHomesAttributes000.Add(new MappedColumnName("TotalCostFieldName", "DH1TotalCost"));
                                        colDecentHomesAttributes000.Add(new MappedColumnName("MinimumCostFieldName", "DH1MinimumCost"));
                                        colDecentHomesAttributes000.Add(new MappedColumnName("CompliantFieldName", "DH1Compliant"));
                                        // Severe risks come first in this list but last in the
                                        // Attribute list above, so the two lists do not follow one
                                        // order. Value and display text are the same string here.
                                        objFieldValues.Add(new FieldValue("HHSRS Severe Risks", @"HHSRS Severe Risks", colDecentHomesAttributes000));

                                        // STATE OF REPAIR ATTRIBUTE
                                        MappedColumnNameCollection colDecentHomesAttributes001 = new MappedColumnNameCollection();
                                        // The section total is DH2TotalCost, a name in a different
                                        // style from the per-item DH2Key1Cost columns.
                                        colDecentHomesAttributes001.Add(new MappedColumnName("TotalCostFieldName", "DH2TotalCost"));
                                        colDecentHomesAttributes001.Add(new MappedColumnName("MinimumCostFieldName", "DH2MinimumCost"));
                                        colDecentHomesAttributes001.Add(new MappedColumnName("CompliantFieldName", "DH2Compliant"));

                                        objFieldValues.Add(new FieldValue("State of Repair", @"State of Repair", colDecentHomesAttributes001));

                                        // MODERN FACILITIES AND FITTINGS ATTRIBUTE
                                        MappedColumnNameCollection colDecentHomesAttributes002 = new MappedColumnNameCollection();
                                        // The DH3 totals sit above the six modern facilities items
                                        // listed in the Attribute branch.
                                        colDecentHomesAttributes002.Add(new MappedColumnName("TotalCostFieldName", "DH3TotalCost"));
                                        colDecentHomesAttributes002.Add(new MappedColumnName("MinimumCostFieldName", "DH3MinimumCost"));
                                        colDecentHomesAttributes002.Add(new MappedColumnName("CompliantFieldName", "DH3Compliant"));

                                        objFieldValues.Add(new FieldValue("Modern Facilities and Services", @"Modern Facilities and Services", colDecentHomesAttributes002));

                                        // THERMAL COMFORT ATTRIBUTES
                                        MappedColumnNameCollection colDecentHomesAttributes003 = new MappedColumnNameCollection();
                                        // The DH4 totals sit above the three thermal comfort
                                        // items.
                                        colDecentHomesAttributes003.Add(new MappedColumnName("TotalCostFieldName", "DH4TotalCost"));
                                        colDecentHomesAttributes003.Add(new MappedColumnName("MinimumCostFieldName", "DH4MinimumCost"));
                                        colDecentHomesAttributes003.Add(new MappedColumnName("CompliantFieldName", "DH4Compliant"));

                                        // The heading list ends with four entries, one per
                                        // section, none of them with age or poor roles.
                                        objFieldValues.Add(new FieldValue("Thermal Comfort", @"Thermal Comfort", colDecentHomesAttributes003));
                                    }
                                }
                                else if (new DataDictionary().IsWhqsAttributeField(this.ParentSurveyModule.SurveyModule, this.DatabaseFieldName))
                                {

                                    // In this branch "Attribute" lists every criterion.
                                    // "PrimaryAttribute" and "SecondaryAttribute" each list a
                                    // subset, and any other name gets the seven headings.
                                    if (this.DatabaseFieldName == "Attribute")
                                    {

                                        // Each item entry in this branch maps three roles, with
                                        // columns named after heading and item number: heading 1
                                        // item 1 maps R1_1Cost, R1_1 and R1_1Class.
                                        MappedColumnNameCollection heading1Item1FieldNames = new MappedColumnNameCollection();
                                        heading1Item1FieldNames = new MappedColumnNameCollection();
                                        // These criteria use the CostFieldName and
                                        // ClassificationFieldName roles instead of the Total and
                                        // Minimum cost roles used in the other branch.
                                        heading1Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R1_1Cost"));
                                        // Compliance here is the bare R1_1 column, while the
                                        // IsHhsrsAttributeField branch maps R1_1Compliant for its
                                        // own first item.
                                        heading1Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_1"));
                                        // Every item entry in all three lists of this branch
                                        // carries a ClassificationFieldName role whose column ends
                                        // in Class.
                                        heading1Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_1Class"));

                                        // The Attribute list here holds 48 entries;
                                        // PrimaryAttribute and SecondaryAttribute below split
                                        // those same 48 between them, with no entry in both.
                                        objFieldValues.Add(new FieldValue("State of Repair - Structurally Stable", @"Structurally Stable", heading1Item1FieldNames));

                                        // Heading 1 item 2 maps the R1_2 columns.
                                        MappedColumnNameCollection heading1Item2FieldNames = new MappedColumnNameCollection();
                                        heading1Item2FieldNames = new MappedColumnNameCollection();
                                        heading1Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R1_2Cost"));
                                        heading1Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_2"));
                                        heading1Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_2Class"));

                                        objFieldValues.Add(new FieldValue("State of Repair - Free from Damp", @"Free from Damp", heading1Item2FieldNames));

                                        // Heading 1 item 3 is the last of the three State of
                                        // Repair entries.
                                        MappedColumnNameCollection heading1Item3FieldNames = new MappedColumnNameCollection();
                                        heading1Item3FieldNames = new MappedColumnNameCollection();
                                        heading1Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R1_3Cost"));
                                        heading1Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_3"));
                                        heading1Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_3Class"));

                                        objFieldValues.Add(new FieldValue("State of Repair - Free from Disrepair", @"Free from Disrepair", heading1Item3FieldNames));

                                        // Heading 2, Safety and Security, supplies seventeen
                                        // entries, the largest group in this list.
                                        MappedColumnNameCollection heading2Item1FieldNames = new MappedColumnNameCollection();
                                        heading2Item1FieldNames = new MappedColumnNameCollection();
                                        heading2Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R2_1Cost"));
                                        heading2Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_1"));
                                        heading2Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_1Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Staircase and Balustrading Safe", @"Staircase and Balustrading Safe", heading2Item1FieldNames));

                                        // Heading 2 item 2 goes to SecondaryAttribute, while item
                                        // 1 above goes to PrimaryAttribute.
                                        MappedColumnNameCollection heading2Item2FieldNames = new MappedColumnNameCollection();
                                        heading2Item2FieldNames = new MappedColumnNameCollection();
                                        heading2Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R2_2Cost"));
                                        heading2Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_2"));
                                        heading2Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_2Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Adequate Space for Cooker, Refrigerator and Washing Machine", @"Adequate Space for Cooker, Refrigerator and Washing Machine", heading2Item2FieldNames));

                                        // Heading 2 item 3 maps the R2_3 columns.
                                        MappedColumnNameCollection heading2Item3FieldNames = new MappedColumnNameCollection();
                                        heading2Item3FieldNames = new MappedColumnNameCollection();
                                        heading2Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R2_3Cost"));
                                        heading2Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_3"));
                                        heading2Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_3Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Sufficient, Safe Clear Space in Front for the Appliances", @"Sufficient, Safe Clear Space in Front for the Appliances", heading2Item3FieldNames));

                                        // Heading 2 item 4 maps the R2_4 columns.
                                        MappedColumnNameCollection heading2Item4FieldNames = new MappedColumnNameCollection();
                                        heading2Item4FieldNames = new MappedColumnNameCollection();
                                        heading2Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R2_4Cost"));
                                        heading2Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_4"));
                                        heading2Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_4Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Work Surface Sufficient for Safe Food Preparation", @"Work Surface Sufficient for Safe Food Preparation", heading2Item4FieldNames));

                                        // Heading 2 item 5 maps the R2_5 columns.
                                        MappedColumnNameCollection heading2Item5FieldNames = new MappedColumnNameCollection();
                                        heading2Item5FieldNames = new MappedColumnNameCollection();
                                        heading2Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R2_5Cost"));
                                        heading2Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_5"));
                                        heading2Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_5Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Cupboard Storage Adequate and Convenient", @"Cupboard Storage Adequate and Convenient", heading2Item5FieldNames));

                                        // Heading 2 item 6 maps the R2_6 columns.
                                        MappedColumnNameCollection heading2Item6FieldNames = new MappedColumnNameCollection();
                                        heading2Item6FieldNames = new MappedColumnNameCollection();
                                        heading2Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R2_6Cost"));
                                        heading2Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_6"));
                                        heading2Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_6Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Numbers of Convenient Power Sockets Sufficient", @"Numbers of Convenient Power Sockets Sufficient", heading2Item6FieldNames));

                                        // Item 7 maps R2_7; the next block adds item 7a as an
                                        // entry of its own rather than as an extra role on this
                                        // one.
                                        MappedColumnNameCollection heading2Item7FieldNames = new MappedColumnNameCollection();
                                        heading2Item7FieldNames = new MappedColumnNameCollection();
                                        heading2Item7FieldNames.Add(new MappedColumnName("CostFieldName", "R2_7Cost"));
                                        heading2Item7FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_7"));
                                        heading2Item7FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_7Class"));

                                        // The display text is shorter than the value text and
                                        // differs in wording, so filters must compare on the value
                                        // text and not on what the user sees.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Flooring in the Kitchen Safe and Suitable for use", @"Flooring to the Kitchen Non-Slip", heading2Item7FieldNames));

                                        // Item 7a keeps the letter in every column name:
                                        // R2_7aCost, R2_7a and R2_7aClass.
                                        MappedColumnNameCollection heading2Item7aFieldNames = new MappedColumnNameCollection();
                                        heading2Item7aFieldNames = new MappedColumnNameCollection();
                                        heading2Item7aFieldNames.Add(new MappedColumnName("CostFieldName", "R2_7aCost"));
                                        heading2Item7aFieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_7a"));
                                        heading2Item7aFieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_7aClass"));

                                        // As with item 7, the long text asks a question while the
                                        // short text states the finding, so the two strings differ
                                        // beyond the heading.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Flooring in the Bathroom Safe and Suitable for use", @"Flooring to the Bathroom Non-Slip", heading2Item7aFieldNames));

                                        // Heading 2 item 8 maps the R2_8 columns.
                                        MappedColumnNameCollection heading2Item8FieldNames = new MappedColumnNameCollection();
                                        heading2Item8FieldNames = new MappedColumnNameCollection();
                                        heading2Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R2_8Cost"));
                                        heading2Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_8"));
                                        heading2Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_8Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - External Fire Escape (where applicable)", @"External Fire Escape (where applicable)", heading2Item8FieldNames));

                                        // Heading 2 item 9 maps the R2_9 columns and also appears
                                        // in PrimaryAttribute.
                                        MappedColumnNameCollection heading2Item9FieldNames = new MappedColumnNameCollection();
                                        heading2Item9FieldNames = new MappedColumnNameCollection();
                                        heading2Item9FieldNames.Add(new MappedColumnName("CostFieldName", "R2_9Cost"));
                                        heading2Item9FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_9"));
                                        heading2Item9FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_9Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Adequate Fire Alarm and Equipment (where applicable)", @"Adequate Fire Alarm and Equipment (where applicable)", heading2Item9FieldNames));

                                        // Heading 2 item 10 maps R2_10, the first two-digit item
                                        // number in this heading.
                                        MappedColumnNameCollection heading2Item10FieldNames = new MappedColumnNameCollection();
                                        heading2Item10FieldNames = new MappedColumnNameCollection();
                                        heading2Item10FieldNames.Add(new MappedColumnName("CostFieldName", "R2_10Cost"));
                                        heading2Item10FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_10"));
                                        heading2Item10FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_10Class"));

                                        // The short text here rewords the long text rather than
                                        // repeating its tail.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Do Rooms used for Sleeping have Escape Routes not passing through Another Room", @"Bedrooms have Escape Routes Not Passing through another Room", heading2Item10FieldNames));

                                        // Heading 2 item 11 maps the R2_11 columns.
                                        MappedColumnNameCollection heading2Item11FieldNames = new MappedColumnNameCollection();
                                        heading2Item11FieldNames = new MappedColumnNameCollection();
                                        heading2Item11FieldNames.Add(new MappedColumnName("CostFieldName", "R2_11Cost"));
                                        heading2Item11FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_11"));
                                        heading2Item11FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_11Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Mains Powered Smoke Detectors on Each Floor", @"Mains Powered Smoke Detectors on Each Floor", heading2Item11FieldNames));

                                        // Heading 2 item 12 maps the R2_12 columns.
                                        MappedColumnNameCollection heading2Item12FieldNames = new MappedColumnNameCollection();
                                        heading2Item12FieldNames = new MappedColumnNameCollection();
                                        heading2Item12FieldNames.Add(new MappedColumnName("CostFieldName", "R2_12Cost"));
                                        heading2Item12FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_12"));
                                        heading2Item12FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_12Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping", @"Bedroom Window Locks without Automatic Locking Action", heading2Item12FieldNames));

                                        // Heading 2 item 13 maps the R2_13 columns.
                                        MappedColumnNameCollection heading2Item13FieldNames = new MappedColumnNameCollection();
                                        heading2Item13FieldNames = new MappedColumnNameCollection();
                                        heading2Item13FieldNames.Add(new MappedColumnName("CostFieldName", "R2_13Cost"));
                                        heading2Item13FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_13"));
                                        heading2Item13FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_13Class"));

                                        // This long text is the longest string in the list; it is
                                        // kept whole, and the short text carries a brief form of
                                        // it.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law", @"Gas Service and Safety Inspection Up-To-Date", heading2Item13FieldNames));

                                        // Heading 2 item 14 maps the R2_14 columns.
                                        MappedColumnNameCollection heading2Item14FieldNames = new MappedColumnNameCollection();
                                        heading2Item14FieldNames = new MappedColumnNameCollection();
                                        heading2Item14FieldNames.Add(new MappedColumnName("CostFieldName", "R2_14Cost"));
                                        heading2Item14FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_14"));
                                        heading2Item14FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_14Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law", @"Electrical Safety Test and Inspection Up-To-Date", heading2Item14FieldNames));

                                        // Heading 2 item 15 maps the R2_15 columns.
                                        MappedColumnNameCollection heading2Item15FieldNames = new MappedColumnNameCollection();
                                        heading2Item15FieldNames = new MappedColumnNameCollection();
                                        heading2Item15FieldNames.Add(new MappedColumnName("CostFieldName", "R2_15Cost"));
                                        heading2Item15FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_15"));
                                        heading2Item15FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_15Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Do External Doors and Windows give a Reasonable Level of Physical Security", @"Doors and Windows Provide Reasonable Level of Physical Security", heading2Item15FieldNames));

                                        // No R2_16 entry appears in any of the three lists in this
                                        // branch; item 17 follows item 15 directly.
                                        MappedColumnNameCollection heading2Item17FieldNames = new MappedColumnNameCollection();
                                        heading2Item17FieldNames = new MappedColumnNameCollection();
                                        heading2Item17FieldNames.Add(new MappedColumnName("CostFieldName", "R2_17Cost"));
                                        heading2Item17FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_17"));
                                        heading2Item17FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_17Class"));

                                        // Here the short text repeats the item part of the long
                                        // text word for word.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in", @"Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in", heading2Item17FieldNames));

                                        // Heading 3 starts with R3_1 under Heating, Fuel
                                        // Efficiency and Insulation.
                                        MappedColumnNameCollection heading3Item1FieldNames = new MappedColumnNameCollection();
                                        heading3Item1FieldNames = new MappedColumnNameCollection();
                                        heading3Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R3_1Cost"));
                                        heading3Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_1"));
                                        heading3Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_1Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Heating System Heat the Dwelling to a Reasonable Level", @"Heating System Heat the Dwelling to a Reasonable Level", heading3Item1FieldNames));

                                        // Heading 3 item 2 maps the R3_2 columns.
                                        MappedColumnNameCollection heading3Item2FieldNames = new MappedColumnNameCollection();
                                        heading3Item2FieldNames = new MappedColumnNameCollection();
                                        heading3Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R3_2Cost"));
                                        heading3Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_2"));
                                        heading3Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_2Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Heating System Reasonably Economical", @"Heating System Reasonably Economical", heading3Item2FieldNames));

                                        // Heading 3 item 3 maps R3_3; its short text rewords the
                                        // long text.
                                        MappedColumnNameCollection heading3Item3FieldNames = new MappedColumnNameCollection();
                                        heading3Item3FieldNames = new MappedColumnNameCollection();
                                        heading3Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R3_3Cost"));
                                        heading3Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_3"));
                                        heading3Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_3Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Are External Doors and Windows Adequately Draught-Proofed", @"Windows and Doors Adequately Draught Proof", heading3Item3FieldNames));

                                        // Heading 3 item 4 maps the R3_4 columns.
                                        MappedColumnNameCollection heading3Item4FieldNames = new MappedColumnNameCollection();
                                        heading3Item4FieldNames = new MappedColumnNameCollection();
                                        heading3Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R3_4Cost"));
                                        heading3Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_4"));
                                        heading3Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_4Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Living Room Separated from the Main Entrance Door", @"Living Room Separated from the Main Entrance Door", heading3Item4FieldNames));

                                        // Heading 3 item 5 maps R3_5; the next entry jumps to
                                        // R3_10, so R3_6 to R3_9 are mapped in none of the three
                                        // lists.
                                        MappedColumnNameCollection heading3Item5FieldNames = new MappedColumnNameCollection();
                                        heading3Item5FieldNames = new MappedColumnNameCollection();
                                        heading3Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R3_5Cost"));
                                        heading3Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_5"));
                                        heading3Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_5Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Hot Water Tank Effectively Insulated", @"Hot Water Tank Effectively Insulated", heading3Item5FieldNames));

                                        // The variable name says item 11 but the mapped columns
                                        // are R3_10. The column names are what count.
                                        MappedColumnNameCollection heading3Item11FieldNames = new MappedColumnNameCollection();
                                        heading3Item11FieldNames = new MappedColumnNameCollection();
                                        heading3Item11FieldNames.Add(new MappedColumnName("CostFieldName", "R3_10Cost"));
                                        heading3Item11FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_10"));
                                        heading3Item11FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_10Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Adequate Mechanical Extract Ventilation to the Kitchen", @"Adequate Mechanical Extract Ventilation to the Kitchen", heading3Item11FieldNames));

                                        // The letter a again marks a second column set for a
                                        // related item: R3_10a for the bathroom beside R3_10 for
                                        // the kitchen.
                                        MappedColumnNameCollection heading3Item11aFieldNames = new MappedColumnNameCollection();
                                        heading3Item11aFieldNames = new MappedColumnNameCollection();
                                        heading3Item11aFieldNames.Add(new MappedColumnName("CostFieldName", "R3_10aCost"));
                                        heading3Item11aFieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_10a"));
                                        heading3Item11aFieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_10aClass"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Adequate Mechanical Extract Ventilation to the Bathroom", @"Adequate Mechanical Extract Ventilation to the Bathroom", heading3Item11aFieldNames));

                                        // Heading 4 begins with R4_1 under Up-to-Date Kitchens and
                                        // Bathrooms.
                                        MappedColumnNameCollection heading4Item1FieldNames = new MappedColumnNameCollection();
                                        heading4Item1FieldNames = new MappedColumnNameCollection();
                                        heading4Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R4_1Cost"));
                                        heading4Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_1"));
                                        heading4Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_1Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Kitchen 15 Years Old or Less", @"Kitchen 15 Years Old or Less", heading4Item1FieldNames));

                                        // Heading 4 item 2 maps the R4_2 columns.
                                        MappedColumnNameCollection heading4Item2FieldNames = new MappedColumnNameCollection();
                                        heading4Item2FieldNames = new MappedColumnNameCollection();
                                        heading4Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R4_2Cost"));
                                        heading4Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_2"));
                                        heading4Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_2Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Kitchen in Good Condition", @"Kitchen in Good Condition", heading4Item2FieldNames));

                                        MappedColumnNameCollection heading4Item3FieldNames = new MappedColumnNameCollection();
                                        heading4Item3FieldNames = new MappedColumnNameCollection();
                                        // Positions and column numbers differ here. The third
                                        // kitchen-and-bathroom entry maps to R4_4, and the next
                                        // two map to R4_8 and R4_9.
                                        heading4Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R4_4Cost"));
                                        heading4Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_4"));
                                        heading4Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_4Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Adequate Facilities for Washing, Drying and Airing Clothes", @"Adequate Facilities for Washing, Drying and Airing Clothes", heading4Item3FieldNames));

                                        MappedColumnNameCollection heading4Item4FieldNames = new MappedColumnNameCollection();
                                        heading4Item4FieldNames = new MappedColumnNameCollection();
                                        // The fourth entry of heading 4 maps R4_8, so R4_5 to R4_7
                                        // appear in none of the three lists in this branch.
                                        heading4Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R4_8Cost"));
                                        heading4Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_8"));
                                        heading4Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_8Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Bathroom and WC Facilities 25 Years Old or Less", @"Bathroom and WC Facilities 25 Years Old or Less", heading4Item4FieldNames));

                                        MappedColumnNameCollection heading4Item5FieldNames = new MappedColumnNameCollection();
                                        heading4Item5FieldNames = new MappedColumnNameCollection();
                                        // The fifth entry of heading 4 maps the R4_9 columns.
                                        heading4Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R4_9Cost"));
                                        heading4Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_9"));
                                        heading4Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_9Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Bathroom and WC Facilities in Good Condition", @"Bathroom and WC Facilities in Good Condition", heading4Item5FieldNames));

                                        MappedColumnNameCollection heading4Item6FieldNames = new MappedColumnNameCollection();
                                        heading4Item6FieldNames = new MappedColumnNameCollection();
                                        // The sixth entry maps R4_10 and closes heading 4.
                                        heading4Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R4_10Cost"));
                                        heading4Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_10"));
                                        heading4Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_10Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Both Shower and Bath Present", @"Both Shower and Bath Present", heading4Item6FieldNames));

                                        // Heading 5 has a single entry, R5_1.
                                        MappedColumnNameCollection heading5Item1FieldNames = new MappedColumnNameCollection();
                                        heading5Item1FieldNames = new MappedColumnNameCollection();
                                        heading5Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R5_1Cost"));
                                        heading5Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R5_1"));
                                        heading5Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R5_1Class"));

                                        objFieldValues.Add(new FieldValue("Management - Dwelling Fairly, Efficiently and Well Managed", @"Dwelling Fairly, Efficiently and Well Managed", heading5Item1FieldNames));

                                        // Heading 6 runs from R6_1 to R6_8 with no gaps.
                                        MappedColumnNameCollection heading6Item1FieldNames = new MappedColumnNameCollection();
                                        heading6Item1FieldNames = new MappedColumnNameCollection();
                                        heading6Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R6_1Cost"));
                                        heading6Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_1"));
                                        heading6Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_1Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children", @"Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children", heading6Item1FieldNames));

                                        // Heading 6 item 2 maps the R6_2 columns.
                                        MappedColumnNameCollection heading6Item2FieldNames = new MappedColumnNameCollection();
                                        heading6Item2FieldNames = new MappedColumnNameCollection();
                                        heading6Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R6_2Cost"));
                                        heading6Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_2"));
                                        heading6Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_2Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Soft and Hard Landscaping with Planting in Protected Areas", @"Soft and Hard Landscaping with Planting in Protected Areas", heading6Item2FieldNames));

                                        // Heading 6 item 3 maps the R6_3 columns.
                                        MappedColumnNameCollection heading6Item3FieldNames = new MappedColumnNameCollection();
                                        heading6Item3FieldNames = new MappedColumnNameCollection();
                                        heading6Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R6_3Cost"));
                                        heading6Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_3"));
                                        heading6Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_3Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate Street Lighting", @"Adequate Street Lighting", heading6Item3FieldNames));

                                        // Heading 6 item 4 maps the R6_4 columns.
                                        MappedColumnNameCollection heading6Item4FieldNames = new MappedColumnNameCollection();
                                        heading6Item4FieldNames = new MappedColumnNameCollection();
                                        heading6Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R6_4Cost"));
                                        heading6Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_4"));
                                        heading6Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_4Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate and Safe Play Space for Young Children", @"Adequate and Safe Play Space for Young Children", heading6Item4FieldNames));

                                        // Heading 6 item 5 maps the R6_5 columns.
                                        MappedColumnNameCollection heading6Item5FieldNames = new MappedColumnNameCollection();
                                        heading6Item5FieldNames = new MappedColumnNameCollection();
                                        heading6Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R6_5Cost"));
                                        heading6Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_5"));
                                        heading6Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_5Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate, Practical and Maintainable Communal Areas", @"Adequate, Practical and Maintainable Communal Areas", heading6Item5FieldNames));

                                        // Heading 6 item 6 maps the R6_6 columns.
                                        MappedColumnNameCollection heading6Item6FieldNames = new MappedColumnNameCollection();
                                        heading6Item6FieldNames = new MappedColumnNameCollection();
                                        heading6Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R6_6Cost"));
                                        heading6Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_6"));
                                        heading6Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_6Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Dwellings Clearly Identifiable and with Definable Boundaries", @"Dwellings Clearly Identifiable and with Definable Boundaries", heading6Item6FieldNames));

                                        // Heading 6 item 7 maps the R6_7 columns.
                                        MappedColumnNameCollection heading6Item7FieldNames = new MappedColumnNameCollection();
                                        heading6Item7FieldNames = new MappedColumnNameCollection();
                                        heading6Item7FieldNames.Add(new MappedColumnName("CostFieldName", "R6_7Cost"));
                                        heading6Item7FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_7"));
                                        heading6Item7FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_7Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Utility Services Practically Located and Well Identified", @"Utility Services Practically Located and Well Identified", heading6Item7FieldNames));

                                        // Heading 6 item 8 closes heading 6.
                                        MappedColumnNameCollection heading6Item8FieldNames = new MappedColumnNameCollection();
                                        heading6Item8FieldNames = new MappedColumnNameCollection();
                                        heading6Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R6_8Cost"));
                                        heading6Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_8"));
                                        heading6Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_8Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate and Practically Located Car Parking Clearly Visible to Residents", @"Adequate and Practically Located Car Parking Clearly Visible to Residents", heading6Item8FieldNames));


                                        // Heading 7 uses items 1, 4, 5, 6, 8 and 9; R7_2, R7_3 and
                                        // R7_7 appear in none of the lists.
                                        MappedColumnNameCollection heading7Item1FieldNames = new MappedColumnNameCollection();
                                        heading7Item1FieldNames = new MappedColumnNameCollection();
                                        heading7Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R7_1Cost"));
                                        heading7Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_1"));
                                        heading7Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_1Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling Provides Sufficient Space for Everyday Living", @"Dwelling Provides Sufficient Space for Everyday Living", heading7Item1FieldNames));

                                        // Heading 7 item 4 maps the R7_4 columns.
                                        MappedColumnNameCollection heading7Item4FieldNames = new MappedColumnNameCollection();
                                        heading7Item4FieldNames = new MappedColumnNameCollection();
                                        heading7Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R7_4Cost"));
                                        heading7Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_4"));
                                        heading7Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_4Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Internal and External General Storage Space Adequate", @"Internal and External General Storage Space Adequate", heading7Item4FieldNames));

                                        // Heading 7 item 5 maps the R7_5 columns.
                                        MappedColumnNameCollection heading7Item5FieldNames = new MappedColumnNameCollection();
                                        heading7Item5FieldNames = new MappedColumnNameCollection();
                                        heading7Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R7_5Cost"));
                                        heading7Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_5"));
                                        heading7Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_5Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling Layout Meet the Special Cultural Needs of the Residents", @"Dwelling Layout Meet the Special Cultural Needs of the Residents", heading7Item5FieldNames));

                                        // Heading 7 item 6 maps the R7_6 columns.
                                        MappedColumnNameCollection heading7Item6FieldNames = new MappedColumnNameCollection();
                                        heading7Item6FieldNames = new MappedColumnNameCollection();
                                        heading7Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R7_6Cost"));
                                        heading7Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_6"));
                                        heading7Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_6Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents", @"Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents", heading7Item6FieldNames));

                                        // Heading 7 item 8 maps R7_8; the 10m2 figure appears only
                                        // in the text.
                                        MappedColumnNameCollection heading7Item8FieldNames = new MappedColumnNameCollection();
                                        heading7Item8FieldNames = new MappedColumnNameCollection();
                                        heading7Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R7_8Cost"));
                                        heading7Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_8"));
                                        heading7Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_8Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Level Area No Smaller than 10m2 Directly Accessible from the House", @"Level Area No Smaller than 10m2 Directly Accessible from the House", heading7Item8FieldNames));

                                        // Heading 7 item 9 maps the R7_9 columns.
                                        MappedColumnNameCollection heading7Item9FieldNames = new MappedColumnNameCollection();
                                        heading7Item9FieldNames = new MappedColumnNameCollection();
                                        heading7Item9FieldNames.Add(new MappedColumnName("CostFieldName", "R7_9Cost"));
                                        heading7Item9FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_9"));
                                        heading7Item9FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_9Class"));

                                        // R7_9 is the 48th and last entry of this list.
                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Paved Access to the Drying Line and Any Garden Gate", @"Paved Access to the Drying Line and Any Garden Gate", heading7Item9FieldNames));

                                    }
                                    else if (this.DatabaseFieldName == "PrimaryAttribute")
                                    {

                                        // Standard
                                        MappedColumnNameCollection heading1Item1FieldNames = new MappedColumnNameCollection();
                                        heading1Item1FieldNames = new MappedColumnNameCollection();
                                        // PrimaryAttribute holds 19 entries: all three of heading
                                        // 1, seven of heading 2, four of heading 3 and five of
                                        // heading 4, each mapped exactly as in the Attribute list.
                                        heading1Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R1_1Cost"));
                                        heading1Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_1"));
                                        heading1Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_1Class"));

                                        // The texts match the Attribute entry for the same
                                        // criterion, so both lists produce equal strings for it.
                                        objFieldValues.Add(new FieldValue("State of Repair - Structurally Stable", @"Structurally Stable", heading1Item1FieldNames));

                                        MappedColumnNameCollection heading1Item2FieldNames = new MappedColumnNameCollection();
                                        heading1Item2FieldNames = new MappedColumnNameCollection();
                                        // Heading 1 item 2 maps the R1_2 columns, as in the
                                        // Attribute list.
                                        heading1Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R1_2Cost"));
                                        heading1Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_2"));
                                        heading1Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_2Class"));

                                        objFieldValues.Add(new FieldValue("State of Repair - Free from Damp", @"Free from Damp", heading1Item2FieldNames));

                                        MappedColumnNameCollection heading1Item3FieldNames = new MappedColumnNameCollection();
                                        heading1Item3FieldNames = new MappedColumnNameCollection();
                                        // Heading 1 item 3 completes heading 1 here; no heading 1
                                        // entry goes to SecondaryAttribute.
                                        heading1Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R1_3Cost"));
                                        heading1Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R1_3"));
                                        heading1Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R1_3Class"));

                                        objFieldValues.Add(new FieldValue("State of Repair - Free from Disrepair", @"Free from Disrepair", heading1Item3FieldNames));

                                        MappedColumnNameCollection heading2Item1FieldNames = new MappedColumnNameCollection();
                                        heading2Item1FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 1 maps the R2_1 columns.
                                        heading2Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R2_1Cost"));
                                        heading2Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_1"));
                                        heading2Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_1Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Staircase and Balustrading Safe", @"Staircase and Balustrading Safe", heading2Item1FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading2Item9FieldNames = new MappedColumnNameCollection();
                                        heading2Item9FieldNames = new MappedColumnNameCollection();
                                        // From heading 2 only items 1, 9, 11, 13, 14, 15 and 17
                                        // are here; the rest of heading 2 is in
                                        // SecondaryAttribute.
                                        heading2Item9FieldNames.Add(new MappedColumnName("CostFieldName", "R2_9Cost"));
                                        heading2Item9FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_9"));
                                        heading2Item9FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_9Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Adequate Fire Alarm and Equipment (where applicable)", @"Adequate Fire Alarm and Equipment (where applicable)", heading2Item9FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading2Item11FieldNames = new MappedColumnNameCollection();
                                        heading2Item11FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 11 maps the R2_11 columns.
                                        heading2Item11FieldNames.Add(new MappedColumnName("CostFieldName", "R2_11Cost"));
                                        heading2Item11FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_11"));
                                        heading2Item11FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_11Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Mains Powered Smoke Detectors on Each Floor", @"Mains Powered Smoke Detectors on Each Floor", heading2Item11FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading2Item13FieldNames = new MappedColumnNameCollection();
                                        heading2Item13FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 13 maps the R2_13 columns with the same
                                        // long and short text as in the Attribute list.
                                        heading2Item13FieldNames.Add(new MappedColumnName("CostFieldName", "R2_13Cost"));
                                        heading2Item13FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_13"));
                                        heading2Item13FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_13Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Gas, Solid Fuel, or Oil Service and Safety Certificate up to date, and have all Heating Installations and Appliances been Certified Safe by an appropriately qualified person as required by law", @"Gas Service and Safety Inspection Up-To-Date", heading2Item13FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading2Item14FieldNames = new MappedColumnNameCollection();
                                        heading2Item14FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 14 maps the R2_14 columns.
                                        heading2Item14FieldNames.Add(new MappedColumnName("CostFieldName", "R2_14Cost"));
                                        heading2Item14FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_14"));
                                        heading2Item14FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_14Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Have Electrical Lighting and Power Installations been checked and Certified Safe by an appropriately qualified person as required by law", @"Electrical Safety Test and Inspection Up-To-Date", heading2Item14FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading2Item15FieldNames = new MappedColumnNameCollection();
                                        heading2Item15FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 15 maps the R2_15 columns.
                                        heading2Item15FieldNames.Add(new MappedColumnName("CostFieldName", "R2_15Cost"));
                                        heading2Item15FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_15"));
                                        heading2Item15FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_15Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Do External Doors and Windows give a Reasonable Level of Physical Security", @"Doors and Windows Provide Reasonable Level of Physical Security", heading2Item15FieldNames));

                                        MappedColumnNameCollection heading2Item17FieldNames = new MappedColumnNameCollection();
                                        heading2Item17FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 17 is the last heading 2 entry in this
                                        // list.
                                        heading2Item17FieldNames.Add(new MappedColumnName("CostFieldName", "R2_17Cost"));
                                        heading2Item17FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_17"));
                                        heading2Item17FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_17Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in", @"Rear Garden Easy to Maintain, Reasonably Private, Convenient to Use, Safe and Suitable for Young Children to Play in", heading2Item17FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading3Item1FieldNames = new MappedColumnNameCollection();
                                        heading3Item1FieldNames = new MappedColumnNameCollection();
                                        // Heading 3 items 1, 2, 3 and 5 are here; item 4, R3_10
                                        // and R3_10a are in SecondaryAttribute.
                                        heading3Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R3_1Cost"));
                                        heading3Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_1"));
                                        heading3Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_1Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Heating System Heat the Dwelling to a Reasonable Level", @"Heating System Heat the Dwelling to a Reasonable Level", heading3Item1FieldNames));

                                        MappedColumnNameCollection heading3Item2FieldNames = new MappedColumnNameCollection();
                                        heading3Item2FieldNames = new MappedColumnNameCollection();
                                        // Heading 3 item 2 maps the R3_2 columns.
                                        heading3Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R3_2Cost"));
                                        heading3Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_2"));
                                        heading3Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_2Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Heating System Reasonably Economical", @"Heating System Reasonably Economical", heading3Item2FieldNames));

                                        MappedColumnNameCollection heading3Item3FieldNames = new MappedColumnNameCollection();
                                        heading3Item3FieldNames = new MappedColumnNameCollection();
                                        // Heading 3 item 3 maps the R3_3 columns.
                                        heading3Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R3_3Cost"));
                                        heading3Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_3"));
                                        heading3Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_3Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Are External Doors and Windows Adequately Draught-Proofed", @"Windows and Doors Adequately Draught Proof", heading3Item3FieldNames));

                                        MappedColumnNameCollection heading3Item5FieldNames = new MappedColumnNameCollection();
                                        heading3Item5FieldNames = new MappedColumnNameCollection();
                                        // Heading 3 item 5 maps the R3_5 columns.
                                        heading3Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R3_5Cost"));
                                        heading3Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_5"));
                                        heading3Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_5Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Hot Water Tank Effectively Insulated", @"Hot Water Tank Effectively Insulated", heading3Item5FieldNames));

                                        //Standard
                                        MappedColumnNameCollection heading4Item1FieldNames = new MappedColumnNameCollection();
                                        heading4Item1FieldNames = new MappedColumnNameCollection();
                                        // Heading 4 items R4_1, R4_2, R4_8, R4_9 and R4_10 are
                                        // here; the washing and drying item, R4_4, is in
                                        // SecondaryAttribute.
                                        heading4Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R4_1Cost"));
                                        heading4Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_1"));
                                        heading4Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_1Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Kitchen 15 Years Old or Less", @"Kitchen 15 Years Old or Less", heading4Item1FieldNames));

                                        MappedColumnNameCollection heading4Item2FieldNames = new MappedColumnNameCollection();
                                        heading4Item2FieldNames = new MappedColumnNameCollection();
                                        // Heading 4 item 2 maps the R4_2 columns.
                                        heading4Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R4_2Cost"));
                                        heading4Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_2"));
                                        heading4Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_2Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Kitchen in Good Condition", @"Kitchen in Good Condition", heading4Item2FieldNames));

                                        MappedColumnNameCollection heading4Item4FieldNames = new MappedColumnNameCollection();
                                        heading4Item4FieldNames = new MappedColumnNameCollection();
                                        // This entry maps R4_8, keeping the same numbering gap as
                                        // the Attribute list.
                                        heading4Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R4_8Cost"));
                                        heading4Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_8"));
                                        heading4Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_8Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Bathroom and WC Facilities 25 Years Old or Less", @"Bathroom and WC Facilities 25 Years Old or Less", heading4Item4FieldNames));

                                        MappedColumnNameCollection heading4Item5FieldNames = new MappedColumnNameCollection();
                                        heading4Item5FieldNames = new MappedColumnNameCollection();
                                        // This entry maps the R4_9 columns.
                                        heading4Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R4_9Cost"));
                                        heading4Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_9"));
                                        heading4Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_9Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Bathroom and WC Facilities in Good Condition", @"Bathroom and WC Facilities in Good Condition", heading4Item5FieldNames));

                                        MappedColumnNameCollection heading4Item6FieldNames = new MappedColumnNameCollection();
                                        heading4Item6FieldNames = new MappedColumnNameCollection();
                                        // This entry maps R4_10, the last of the 19 primary
                                        // entries.
                                        heading4Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R4_10Cost"));
                                        heading4Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_10"));
                                        heading4Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_10Class"));

                                        // No entries for headings 5, 6 or 7 are in this list; all
                                        // of them sit in SecondaryAttribute.
                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Both Shower and Bath Present", @"Both Shower and Bath Present", heading4Item6FieldNames));

                                    }
                                    else if (this.DatabaseFieldName == "SecondaryAttribute")
                                    {
                                        MappedColumnNameCollection heading2Item2FieldNames = new MappedColumnNameCollection();
                                        heading2Item2FieldNames = new MappedColumnNameCollection();
                                        heading2Item2FieldNames = new MappedColumnNameCollection();
                                        // SecondaryAttribute holds the other 29 entries: ten from
                                        // heading 2, three from heading 3, one from heading 4 and
                                        // all of headings 5, 6 and 7.
                                        heading2Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R2_2Cost"));
                                        heading2Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_2"));
                                        heading2Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_2Class"));

                                        // The texts match the Attribute entry for R2_2, so the
                                        // same criterion yields equal strings from either list.
                                        objFieldValues.Add(new FieldValue("Safety and Security - Adequate Space for Cooker, Refrigerator and Washing Machine", @"Adequate Space for Cooker, Refrigerator and Washing Machine", heading2Item2FieldNames));

                                        MappedColumnNameCollection heading2Item3FieldNames = new MappedColumnNameCollection();
                                        heading2Item3FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 3 maps the R2_3 columns.
                                        heading2Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R2_3Cost"));
                                        heading2Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_3"));
                                        heading2Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_3Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Sufficient, Safe Clear Space in Front for the Appliances", @"Sufficient, Safe Clear Space in Front for the Appliances", heading2Item3FieldNames));

                                        MappedColumnNameCollection heading2Item4FieldNames = new MappedColumnNameCollection();
                                        heading2Item4FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 4 maps the R2_4 columns.
                                        heading2Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R2_4Cost"));
                                        heading2Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_4"));
                                        heading2Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_4Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Work Surface Sufficient for Safe Food Preparation", @"Work Surface Sufficient for Safe Food Preparation", heading2Item4FieldNames));

                                        MappedColumnNameCollection heading2Item5FieldNames = new MappedColumnNameCollection();
                                        heading2Item5FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 5 maps the R2_5 columns.
                                        heading2Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R2_5Cost"));
                                        heading2Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_5"));
                                        heading2Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_5Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Cupboard Storage Adequate and Convenient", @"Cupboard Storage Adequate and Convenient", heading2Item5FieldNames));

                                        MappedColumnNameCollection heading2Item6FieldNames = new MappedColumnNameCollection();
                                        heading2Item6FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 6 maps the R2_6 columns.
                                        heading2Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R2_6Cost"));
                                        heading2Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_6"));
                                        heading2Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_6Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Numbers of Convenient Power Sockets Sufficient", @"Numbers of Convenient Power Sockets Sufficient", heading2Item6FieldNames));

                                        MappedColumnNameCollection heading2Item7FieldNames = new MappedColumnNameCollection();
                                        heading2Item7FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 7 maps the R2_7 columns, and its partner
                                        // 7a follows.
                                        heading2Item7FieldNames.Add(new MappedColumnName("CostFieldName", "R2_7Cost"));
                                        heading2Item7FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_7"));
                                        heading2Item7FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_7Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Flooring in the Kitchen Safe and Suitable for use", @"Flooring to the Kitchen Non-Slip", heading2Item7FieldNames));

                                        MappedColumnNameCollection heading2Item7aFieldNames = new MappedColumnNameCollection();
                                        heading2Item7aFieldNames = new MappedColumnNameCollection();
                                        // Item 7a keeps the letter in all three column names, as
                                        // in the Attribute list.
                                        heading2Item7aFieldNames.Add(new MappedColumnName("CostFieldName", "R2_7aCost"));
                                        heading2Item7aFieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_7a"));
                                        heading2Item7aFieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_7aClass"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Is the Flooring in the Bathroom Safe and Suitable for use", @"Flooring to the Bathroom Non-Slip", heading2Item7aFieldNames));

                                        MappedColumnNameCollection heading2Item8FieldNames = new MappedColumnNameCollection();
                                        heading2Item8FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 8 maps the R2_8 columns.
                                        heading2Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R2_8Cost"));
                                        heading2Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_8"));
                                        heading2Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_8Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - External Fire Escape (where applicable)", @"External Fire Escape (where applicable)", heading2Item8FieldNames));

                                        MappedColumnNameCollection heading2Item10FieldNames = new MappedColumnNameCollection();
                                        heading2Item10FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 10 maps the R2_10 columns.
                                        heading2Item10FieldNames.Add(new MappedColumnName("CostFieldName", "R2_10Cost"));
                                        heading2Item10FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_10"));
                                        heading2Item10FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_10Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Do Rooms used for Sleeping have Escape Routes not passing through Another Room", @"Bedrooms have Escape Routes Not Passing through another Room", heading2Item10FieldNames));

                                        MappedColumnNameCollection heading2Item12FieldNames = new MappedColumnNameCollection();
                                        heading2Item12FieldNames = new MappedColumnNameCollection();
                                        // Heading 2 item 12 is the last heading 2 entry in this
                                        // list.
                                        heading2Item12FieldNames.Add(new MappedColumnName("CostFieldName", "R2_12Cost"));
                                        heading2Item12FieldNames.Add(new MappedColumnName("CompliantFieldName", "R2_12"));
                                        heading2Item12FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R2_12Class"));

                                        objFieldValues.Add(new FieldValue("Safety and Security - Are there Window Locks without Automatic Locking Action in Rooms used for Sleeping", @"Bedroom Window Locks without Automatic Locking Action", heading2Item12FieldNames));

                                        MappedColumnNameCollection heading3Item4FieldNames = new MappedColumnNameCollection();
                                        heading3Item4FieldNames = new MappedColumnNameCollection();
                                        // Heading 3 item 4 maps the R3_4 columns.
                                        heading3Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R3_4Cost"));
                                        heading3Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_4"));
                                        heading3Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_4Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Living Room Separated from the Main Entrance Door", @"Living Room Separated from the Main Entrance Door", heading3Item4FieldNames));

                                        MappedColumnNameCollection heading3Item11FieldNames = new MappedColumnNameCollection();
                                        heading3Item11FieldNames = new MappedColumnNameCollection();
                                        // This entry maps R3_10 for the kitchen, matching the
                                        // Attribute list.
                                        heading3Item11FieldNames.Add(new MappedColumnName("CostFieldName", "R3_10Cost"));
                                        heading3Item11FieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_10"));
                                        heading3Item11FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_10Class"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Adequate Mechanical Extract Ventilation to the Kitchen", @"Adequate Mechanical Extract Ventilation to the Kitchen", heading3Item11FieldNames));

                                        MappedColumnNameCollection heading3Item11aFieldNames = new MappedColumnNameCollection();
                                        heading3Item11aFieldNames = new MappedColumnNameCollection();
                                        // This entry maps R3_10a for the bathroom.
                                        heading3Item11aFieldNames.Add(new MappedColumnName("CostFieldName", "R3_10aCost"));
                                        heading3Item11aFieldNames.Add(new MappedColumnName("CompliantFieldName", "R3_10a"));
                                        heading3Item11aFieldNames.Add(new MappedColumnName("ClassificationFieldName", "R3_10aClass"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation - Adequate Mechanical Extract Ventilation to the Bathroom", @"Adequate Mechanical Extract Ventilation to the Bathroom", heading3Item11aFieldNames));

                                        MappedColumnNameCollection heading4Item3FieldNames = new MappedColumnNameCollection();
                                        heading4Item3FieldNames = new MappedColumnNameCollection();
                                        // The single heading 4 entry here maps R4_4.
                                        heading4Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R4_4Cost"));
                                        heading4Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R4_4"));
                                        heading4Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R4_4Class"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms - Adequate Facilities for Washing, Drying and Airing Clothes", @"Adequate Facilities for Washing, Drying and Airing Clothes", heading4Item3FieldNames));

                                        MappedColumnNameCollection heading5Item1FieldNames = new MappedColumnNameCollection();
                                        heading5Item1FieldNames = new MappedColumnNameCollection();
                                        // Heading 5's only entry, R5_1, appears here and not in
                                        // PrimaryAttribute.
                                        heading5Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R5_1Cost"));
                                        heading5Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R5_1"));
                                        heading5Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R5_1Class"));

                                        objFieldValues.Add(new FieldValue("Management - Dwelling Fairly, Efficiently and Well Managed", @"Dwelling Fairly, Efficiently and Well Managed", heading5Item1FieldNames));

                                        MappedColumnNameCollection heading6Item1FieldNames = new MappedColumnNameCollection();
                                        heading6Item1FieldNames = new MappedColumnNameCollection();
                                        // All eight heading 6 entries follow, R6_1 to R6_8.
                                        heading6Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R6_1Cost"));
                                        heading6Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_1"));
                                        heading6Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_1Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children", @"Roads and Footpaths Accessible, Providing Safety for Residents, Pedestrians and Children", heading6Item1FieldNames));

                                        MappedColumnNameCollection heading6Item2FieldNames = new MappedColumnNameCollection();
                                        heading6Item2FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 2 maps the R6_2 columns.
                                        heading6Item2FieldNames.Add(new MappedColumnName("CostFieldName", "R6_2Cost"));
                                        heading6Item2FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_2"));
                                        heading6Item2FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_2Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Soft and Hard Landscaping with Planting in Protected Areas", @"Soft and Hard Landscaping with Planting in Protected Areas", heading6Item2FieldNames));

                                        MappedColumnNameCollection heading6Item3FieldNames = new MappedColumnNameCollection();
                                        heading6Item3FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 3 maps the R6_3 columns.
                                        heading6Item3FieldNames.Add(new MappedColumnName("CostFieldName", "R6_3Cost"));
                                        heading6Item3FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_3"));
                                        heading6Item3FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_3Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate Street Lighting", @"Adequate Street Lighting", heading6Item3FieldNames));

                                        MappedColumnNameCollection heading6Item4FieldNames = new MappedColumnNameCollection();
                                        heading6Item4FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 4 maps the R6_4 columns.
                                        heading6Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R6_4Cost"));
                                        heading6Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_4"));
                                        heading6Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_4Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate and Safe Play Space for Young Children", @"Adequate and Safe Play Space for Young Children", heading6Item4FieldNames));

                                        MappedColumnNameCollection heading6Item5FieldNames = new MappedColumnNameCollection();
                                        heading6Item5FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 5 maps the R6_5 columns.
                                        heading6Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R6_5Cost"));
                                        heading6Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_5"));
                                        heading6Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_5Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate, Practical and Maintainable Communal Areas", @"Adequate, Practical and Maintainable Communal Areas", heading6Item5FieldNames));

                                        MappedColumnNameCollection heading6Item6FieldNames = new MappedColumnNameCollection();
                                        heading6Item6FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 6 maps the R6_6 columns.
                                        heading6Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R6_6Cost"));
                                        heading6Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_6"));
                                        heading6Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_6Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Dwellings Clearly Identifiable and with Definable Boundaries", @"Dwellings Clearly Identifiable and with Definable Boundaries", heading6Item6FieldNames));

                                        MappedColumnNameCollection heading6Item7FieldNames = new MappedColumnNameCollection();
                                        heading6Item7FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 7 maps the R6_7 columns.
                                        heading6Item7FieldNames.Add(new MappedColumnName("CostFieldName", "R6_7Cost"));
                                        heading6Item7FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_7"));
                                        heading6Item7FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_7Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Utility Services Practically Located and Well Identified", @"Utility Services Practically Located and Well Identified", heading6Item7FieldNames));

                                        MappedColumnNameCollection heading6Item8FieldNames = new MappedColumnNameCollection();
                                        heading6Item8FieldNames = new MappedColumnNameCollection();
                                        // Heading 6 item 8 closes heading 6.
                                        heading6Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R6_8Cost"));
                                        heading6Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R6_8"));
                                        heading6Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R6_8Class"));

                                        objFieldValues.Add(new FieldValue("Location and Environment - Adequate and Practically Located Car Parking Clearly Visible to Residents", @"Adequate and Practically Located Car Parking Clearly Visible to Residents", heading6Item8FieldNames));

                                        MappedColumnNameCollection heading7Item1FieldNames = new MappedColumnNameCollection();
                                        heading7Item1FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 entries follow with the same 1, 4, 5, 6, 8, 9
                                        // numbering as the Attribute list.
                                        heading7Item1FieldNames.Add(new MappedColumnName("CostFieldName", "R7_1Cost"));
                                        heading7Item1FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_1"));
                                        heading7Item1FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_1Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling Provides Sufficient Space for Everyday Living", @"Dwelling Provides Sufficient Space for Everyday Living", heading7Item1FieldNames));

                                        MappedColumnNameCollection heading7Item4FieldNames = new MappedColumnNameCollection();
                                        heading7Item4FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 item 4 maps the R7_4 columns.
                                        heading7Item4FieldNames.Add(new MappedColumnName("CostFieldName", "R7_4Cost"));
                                        heading7Item4FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_4"));
                                        heading7Item4FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_4Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Internal and External General Storage Space Adequate", @"Internal and External General Storage Space Adequate", heading7Item4FieldNames));

                                        MappedColumnNameCollection heading7Item5FieldNames = new MappedColumnNameCollection();
                                        heading7Item5FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 item 5 maps the R7_5 columns.
                                        heading7Item5FieldNames.Add(new MappedColumnName("CostFieldName", "R7_5Cost"));
                                        heading7Item5FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_5"));
                                        heading7Item5FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_5Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling Layout Meet the Special Cultural Needs of the Residents", @"Dwelling Layout Meet the Special Cultural Needs of the Residents", heading7Item5FieldNames));

                                        MappedColumnNameCollection heading7Item6FieldNames = new MappedColumnNameCollection();
                                        heading7Item6FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 item 6 maps the R7_6 columns.
                                        heading7Item6FieldNames.Add(new MappedColumnName("CostFieldName", "R7_6Cost"));
                                        heading7Item6FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_6"));
                                        heading7Item6FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_6Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents", @"Dwelling have the Necessary Physical Aids to Suit the Requirements of the Residents", heading7Item6FieldNames));

                                        MappedColumnNameCollection heading7Item8FieldNames = new MappedColumnNameCollection();
                                        heading7Item8FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 item 8 maps the R7_8 columns.
                                        heading7Item8FieldNames.Add(new MappedColumnName("CostFieldName", "R7_8Cost"));
                                        heading7Item8FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_8"));
                                        heading7Item8FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_8Class"));

                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Level Area No Smaller than 10m2 Directly Accessible from the House", @"Level Area No Smaller than 10m2 Directly Accessible from the House", heading7Item8FieldNames));

                                        MappedColumnNameCollection heading7Item9FieldNames = new MappedColumnNameCollection();
                                        heading7Item9FieldNames = new MappedColumnNameCollection();
                                        // Heading 7 item 9 maps the R7_9 columns.
                                        heading7Item9FieldNames.Add(new MappedColumnName("CostFieldName", "R7_9Cost"));
                                        heading7Item9FieldNames.Add(new MappedColumnName("CompliantFieldName", "R7_9"));
                                        heading7Item9FieldNames.Add(new MappedColumnName("ClassificationFieldName", "R7_9Class"));

                                        // R7_9 closes the 29 entries; together with the 19 primary
                                        // entries this covers all 48 of the Attribute list.
                                        objFieldValues.Add(new FieldValue("Suitability of the Household - Paved Access to the Drying Line and Any Garden Gate", @"Paved Access to the Drying Line and Any Garden Gate", heading7Item9FieldNames));

                                    }
                                    else
                                    {

                                        // At heading level only the section totals are mapped: R1
                                        // to R7 cost and compliance.
                                        MappedColumnNameCollection colWhqsAttributes001 = new MappedColumnNameCollection();
                                        // The heading list has seven entries, mapping R1Cost to
                                        // R7Cost and R1Compliant to R7Compliant, with no
                                        // classification role.
                                        colWhqsAttributes001.Add(new MappedColumnName("CostFieldName", "R1Cost"));
                                        // Heading compliance columns end in Compliant, unlike the
                                        // item compliance columns in this branch, which are bare
                                        // names such as R1_1.
                                        colWhqsAttributes001.Add(new MappedColumnName("CompliantFieldName", "R1Compliant"));

                                        // The text is the heading name alone, used as the same
                                        // string for value and display.
                                        objFieldValues.Add(new FieldValue("State of Repair", @"State of Repair", colWhqsAttributes001));


                                        MappedColumnNameCollection colWhqsAttributes002 = new MappedColumnNameCollection();
                                        colWhqsAttributes002.Add(new MappedColumnName("CostFieldName", "R2Cost"));
                                        // Safety and Security maps the R2 totals.
                                        colWhqsAttributes002.Add(new MappedColumnName("CompliantFieldName", "R2Compliant"));

                                        objFieldValues.Add(new FieldValue("Safety and Security", @"Safety and Security", colWhqsAttributes002));


                                        MappedColumnNameCollection colWhqsAttributes003 = new MappedColumnNameCollection();
                                        colWhqsAttributes003.Add(new MappedColumnName("CostFieldName", "R3Cost"));
                                        // Heating, Fuel Efficiency and Insulation maps the R3
                                        // totals.
                                        colWhqsAttributes003.Add(new MappedColumnName("CompliantFieldName", "R3Compliant"));

                                        objFieldValues.Add(new FieldValue("Heating, Fuel Efficiency and Insulation", @"Heating, Fuel Efficiency and Insulation", colWhqsAttributes003));



                                        MappedColumnNameCollection colWhqsAttributes004 = new MappedColumnNameCollection();
                                        // Up-to-Date Kitchens and Bathrooms maps the R4 totals.
                                        colWhqsAttributes004.Add(new MappedColumnName("CostFieldName", "R4Cost"));
                                        colWhqsAttributes004.Add(new MappedColumnName("CompliantFieldName", "R4Compliant"));

                                        objFieldValues.Add(new FieldValue("Up-to-Date Kitchens and Bathrooms", @"Up-to-Date Kitchens and Bathrooms", colWhqsAttributes004));

                                        MappedColumnNameCollection colWhqsAttributes005 = new MappedColumnNameCollection();
                                        colWhqsAttributes005.Add(new MappedColumnName("CostFieldName", "R5Cost"));
                                        // Management maps the R5 totals; heading 5 has just one
                                        // item entry below it.
                                        colWhqsAttributes005.Add(new MappedColumnName("CompliantFieldName", "R5Compliant"));

                                        objFieldValues.Add(new FieldValue("Management", @"Management", colWhqsAttributes005));


                                        MappedColumnNameCollection colWhqsAttributes006 = new MappedColumnNameCollection();
                                        colWhqsAttributes006.Add(new MappedColumnName("CostFieldName", "R6Cost"));
                                        // Location and Environment maps the R6 totals.
                                        colWhqsAttributes006.Add(new MappedColumnName("CompliantFieldName", "R6Compliant"));

                                        objFieldValues.Add(new FieldValue("Location and Environment", @"Location and Environment", colWhqsAttributes006));


                                        MappedColumnNameCollection colWhqsAttributes007 = new MappedColumnNameCollection();
                                        colWhqsAttributes007.Add(new MappedColumnName("CostFieldName", "R7Cost"));
                                        colWhqsAttributes007.Add(new MappedColumnName("CompliantFieldName", "R7Compliant"));

                                        // Suitability of the Household, mapped to R7, ends the
                                        // heading list.
                                        objFieldValues.Add(new FieldValue("Suitability of the Household", @"Suitability of the Household", colWhqsAttributes007));
                                    }
                                
                                }
                                else if (new DataDictionary().IsHhsrsAttributeField(this.ParentSurveyModule.SurveyModule, this.DatabaseFieldName))
                                {

                                    // Hazard criteria add a RiskFieldName role alongside cost and
                                    // compliance.
                                    if (this.DatabaseFieldName == "Attribute")
                                    {

                                        MappedColumnNameCollection colHhsrsAttributes001 = new MappedColumnNameCollection();
                                        // Each hazard entry maps CostFieldName, CompliantFieldName
                                        // and RiskFieldName; for the first hazard that is
                                        // R1_1Cost, R1_1Compliant and R1_1Risk.
                                        colHhsrsAttributes001.Add(new MappedColumnName("CostFieldName", "R1_1Cost"));
                                        // R1_1Compliant is the same column name the
                                        // IsDecentHomesAttributeField branch maps for damp and
                                        // mould growth, and both branches give it the
                                        // CompliantFieldName role.
                                        colHhsrsAttributes001.Add(new MappedColumnName("CompliantFieldName", "R1_1Compliant"));
                                        // RiskFieldName appears only in this branch; no other list
                                        // maps a role with that key.
                                        colHhsrsAttributes001.Add(new MappedColumnName("RiskFieldName", "R1_1Risk"));

                                        // The 29 hazards here carry the same long and short texts
                                        // as the severe risk entries in the
                                        // IsDecentHomesAttributeField branch, in the same order.
                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Damp and Mould Growth", @"Damp and Mould Growth", colHhsrsAttributes001));


                                        MappedColumnNameCollection colHhsrsAttributes002 = new MappedColumnNameCollection();
                                        // Cost here is the single CostFieldName role; this branch
                                        // maps no minimum cost column.
                                        colHhsrsAttributes002.Add(new MappedColumnName("CostFieldName", "R1_2Cost"));
                                        colHhsrsAttributes002.Add(new MappedColumnName("CompliantFieldName", "R1_2Compliant"));
                                        colHhsrsAttributes002.Add(new MappedColumnName("RiskFieldName", "R1_2Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Excess Cold", @"Excess Cold", colHhsrsAttributes002));


                                        MappedColumnNameCollection colHhsrsAttributes003 = new MappedColumnNameCollection();
                                        // Group 1 item 3 maps the R1_3 cost, compliance and risk
                                        // columns.
                                        colHhsrsAttributes003.Add(new MappedColumnName("CostFieldName", "R1_3Cost"));
                                        colHhsrsAttributes003.Add(new MappedColumnName("CompliantFieldName", "R1_3Compliant"));
                                        colHhsrsAttributes003.Add(new MappedColumnName("RiskFieldName", "R1_3Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Excess Heat", @"Excess Heat", colHhsrsAttributes003));


                                        MappedColumnNameCollection colHhsrsAttributes004 = new MappedColumnNameCollection();
                                        // Group 1 item 4 maps the R1_4 columns.
                                        colHhsrsAttributes004.Add(new MappedColumnName("CostFieldName", "R1_4Cost"));
                                        colHhsrsAttributes004.Add(new MappedColumnName("CompliantFieldName", "R1_4Compliant"));
                                        colHhsrsAttributes004.Add(new MappedColumnName("RiskFieldName", "R1_4Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Asbestos (and MMF)", @"Asbestos (and MMF)", colHhsrsAttributes004));


                                        MappedColumnNameCollection colHhsrsAttributes005 = new MappedColumnNameCollection();
                                        // Group 1 item 5 maps the R1_5 columns.
                                        colHhsrsAttributes005.Add(new MappedColumnName("CostFieldName", "R1_5Cost"));
                                        colHhsrsAttributes005.Add(new MappedColumnName("CompliantFieldName", "R1_5Compliant"));
                                        colHhsrsAttributes005.Add(new MappedColumnName("RiskFieldName", "R1_5Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Biocides", @"Biocides", colHhsrsAttributes005));


                                        MappedColumnNameCollection colHhsrsAttributes006 = new MappedColumnNameCollection();
                                        // Group 1 item 6 maps the R1_6 columns.
                                        colHhsrsAttributes006.Add(new MappedColumnName("CostFieldName", "R1_6Cost"));
                                        colHhsrsAttributes006.Add(new MappedColumnName("CompliantFieldName", "R1_6Compliant"));
                                        colHhsrsAttributes006.Add(new MappedColumnName("RiskFieldName", "R1_6Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Carbon Monoxide and Fuel Combustion Products", @"Carbon Monoxide and Fuel Combustion Products", colHhsrsAttributes006));


                                        MappedColumnNameCollection colHhsrsAttributes007 = new MappedColumnNameCollection();
                                        // Group 1 item 7 maps the R1_7 columns.
                                        colHhsrsAttributes007.Add(new MappedColumnName("CostFieldName", "R1_7Cost"));
                                        colHhsrsAttributes007.Add(new MappedColumnName("CompliantFieldName", "R1_7Compliant"));
                                        colHhsrsAttributes007.Add(new MappedColumnName("RiskFieldName", "R1_7Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Lead", @"Lead", colHhsrsAttributes007));


                                        MappedColumnNameCollection colHhsrsAttributes008 = new MappedColumnNameCollection();
                                        // Group 1 item 8 maps the R1_8 columns.
                                        colHhsrsAttributes008.Add(new MappedColumnName("CostFieldName", "R1_8Cost"));
                                        colHhsrsAttributes008.Add(new MappedColumnName("CompliantFieldName", "R1_8Compliant"));
                                        colHhsrsAttributes008.Add(new MappedColumnName("RiskFieldName", "R1_8Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Radiation", @"Radiation", colHhsrsAttributes008));


                                        MappedColumnNameCollection colHhsrsAttributes009 = new MappedColumnNameCollection();
                                        // Group 1 item 9 maps the R1_9 columns.
                                        colHhsrsAttributes009.Add(new MappedColumnName("CostFieldName", "R1_9Cost"));
                                        colHhsrsAttributes009.Add(new MappedColumnName("CompliantFieldName", "R1_9Compliant"));
                                        colHhsrsAttributes009.Add(new MappedColumnName("RiskFieldName", "R1_9Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Uncombusted Fuel Gas", @"Uncombusted Fuel Gas", colHhsrsAttributes009));


                                        MappedColumnNameCollection colHhsrsAttributes010 = new MappedColumnNameCollection();
                                        // Group 1 item 10 is the last of the ten entries in group
                                        // 1.
                                        colHhsrsAttributes010.Add(new MappedColumnName("CostFieldName", "R1_10Cost"));
                                        colHhsrsAttributes010.Add(new MappedColumnName("CompliantFieldName", "R1_10Compliant"));
                                        colHhsrsAttributes010.Add(new MappedColumnName("RiskFieldName", "R1_10Risk"));

                                        objFieldValues.Add(new FieldValue("Physiological Requirements - Volatile Organic Compounds", @"Volatile Organic Compounds", colHhsrsAttributes010));


                                        MappedColumnNameCollection colHhsrsAttributes011 = new MappedColumnNameCollection();
                                        // Group 2 starts again at item 1, so R2_1 follows R1_10.
                                        colHhsrsAttributes011.Add(new MappedColumnName("CostFieldName", "R2_1Cost"));
                                        colHhsrsAttributes011.Add(new MappedColumnName("CompliantFieldName", "R2_1Compliant"));
                                        colHhsrsAttributes011.Add(new MappedColumnName("RiskFieldName", "R2_1Risk"));

                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Crowding and Space", @"Crowding and Space", colHhsrsAttributes011));


                                        MappedColumnNameCollection colHhsrsAttributes012 = new MappedColumnNameCollection();
                                        // Group 2 item 2 maps the R2_2 columns.
                                        colHhsrsAttributes012.Add(new MappedColumnName("CostFieldName", "R2_2Cost"));
                                        colHhsrsAttributes012.Add(new MappedColumnName("CompliantFieldName", "R2_2Compliant"));
                                        colHhsrsAttributes012.Add(new MappedColumnName("RiskFieldName", "R2_2Risk"));

                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Entry by Intruders", @"Entry by Intruders", colHhsrsAttributes012));


                                        MappedColumnNameCollection colHhsrsAttributes013 = new MappedColumnNameCollection();
                                        // Group 2 item 3 maps the R2_3 columns.
                                        colHhsrsAttributes013.Add(new MappedColumnName("CostFieldName", "R2_3Cost"));
                                        colHhsrsAttributes013.Add(new MappedColumnName("CompliantFieldName", "R2_3Compliant"));
                                        colHhsrsAttributes013.Add(new MappedColumnName("RiskFieldName", "R2_3Risk"));

                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Lighting", @"Lighting", colHhsrsAttributes013));


                                        MappedColumnNameCollection colHhsrsAttributes014 = new MappedColumnNameCollection();
                                        // Group 2 item 4 closes group 2.
                                        colHhsrsAttributes014.Add(new MappedColumnName("CostFieldName", "R2_4Cost"));
                                        colHhsrsAttributes014.Add(new MappedColumnName("CompliantFieldName", "R2_4Compliant"));
                                        colHhsrsAttributes014.Add(new MappedColumnName("RiskFieldName", "R2_4Risk"));

                                        objFieldValues.Add(new FieldValue("Psychological Requirements - Noise", @"Noise", colHhsrsAttributes014));


                                        MappedColumnNameCollection colHhsrsAttributes015 = new MappedColumnNameCollection();
                                        // Group 3 begins with R3_1 under Protection against
                                        // Infection.
                                        colHhsrsAttributes015.Add(new MappedColumnName("CostFieldName", "R3_1Cost"));
                                        colHhsrsAttributes015.Add(new MappedColumnName("CompliantFieldName", "R3_1Compliant"));
                                        colHhsrsAttributes015.Add(new MappedColumnName("RiskFieldName", "R3_1Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Infection - Domestic Hygiene, Pest and Refuse", @"Domestic Hygiene, Pest and Refuse", colHhsrsAttributes015));


                                        MappedColumnNameCollection colHhsrsAttributes016 = new MappedColumnNameCollection();
                                        // Group 3 item 2 maps the R3_2 columns.
                                        colHhsrsAttributes016.Add(new MappedColumnName("CostFieldName", "R3_2Cost"));
                                        colHhsrsAttributes016.Add(new MappedColumnName("CompliantFieldName", "R3_2Compliant"));
                                        colHhsrsAttributes016.Add(new MappedColumnName("RiskFieldName", "R3_2Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Infection - Food Safety", @"Food Safety", colHhsrsAttributes016));


                                        MappedColumnNameCollection colHhsrsAttributes017 = new MappedColumnNameCollection();
                                        // Group 3 item 3 maps the R3_3 columns.
                                        colHhsrsAttributes017.Add(new MappedColumnName("CostFieldName", "R3_3Cost"));
                                        colHhsrsAttributes017.Add(new MappedColumnName("CompliantFieldName", "R3_3Compliant"));
                                        colHhsrsAttributes017.Add(new MappedColumnName("RiskFieldName", "R3_3Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Infection - Personal Hygiene, Sanitation and Drainage", @"Personal Hygiene, Sanitation and Drainage", colHhsrsAttributes017));


                                        MappedColumnNameCollection colHhsrsAttributes018 = new MappedColumnNameCollection();
                                        // Group 3 item 4 closes group 3.
                                        colHhsrsAttributes018.Add(new MappedColumnName("CostFieldName", "R3_4Cost"));
                                        colHhsrsAttributes018.Add(new MappedColumnName("CompliantFieldName", "R3_4Compliant"));
                                        colHhsrsAttributes018.Add(new MappedColumnName("RiskFieldName", "R3_4Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Infection - Water Supply for Domestic Purposes", @"Water Supply for Domestic Purposes", colHhsrsAttributes018));


                                        MappedColumnNameCollection colHhsrsAttributes019 = new MappedColumnNameCollection();
                                        // Group 4 begins with R4_1 and runs to R4_11.
                                        colHhsrsAttributes019.Add(new MappedColumnName("CostFieldName", "R4_1Cost"));
                                        colHhsrsAttributes019.Add(new MappedColumnName("CompliantFieldName", "R4_1Compliant"));
                                        colHhsrsAttributes019.Add(new MappedColumnName("RiskFieldName", "R4_1Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls associated with Baths, etc", @"Falls associated with Baths, etc", colHhsrsAttributes019));


                                        MappedColumnNameCollection colHhsrsAttributes020 = new MappedColumnNameCollection();
                                        // Group 4 item 2 maps the R4_2 columns.
                                        colHhsrsAttributes020.Add(new MappedColumnName("CostFieldName", "R4_2Cost"));
                                        colHhsrsAttributes020.Add(new MappedColumnName("CompliantFieldName", "R4_2Compliant"));
                                        colHhsrsAttributes020.Add(new MappedColumnName("RiskFieldName", "R4_2Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls on the Level", @"Falls on the Level", colHhsrsAttributes020));


                                        MappedColumnNameCollection colHhsrsAttributes021 = new MappedColumnNameCollection();
                                        // Group 4 item 3 maps the R4_3 columns.
                                        colHhsrsAttributes021.Add(new MappedColumnName("CostFieldName", "R4_3Cost"));
                                        colHhsrsAttributes021.Add(new MappedColumnName("CompliantFieldName", "R4_3Compliant"));
                                        colHhsrsAttributes021.Add(new MappedColumnName("RiskFieldName", "R4_3Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls associated with Stairs and Steps", @"Falls associated with Stairs and Steps", colHhsrsAttributes021));


                                        MappedColumnNameCollection colHhsrsAttributes022 = new MappedColumnNameCollection();
                                        // Group 4 item 4 maps the R4_4 columns.
                                        colHhsrsAttributes022.Add(new MappedColumnName("CostFieldName", "R4_4Cost"));
                                        colHhsrsAttributes022.Add(new MappedColumnName("CompliantFieldName", "R4_4Compliant"));
                                        colHhsrsAttributes022.Add(new MappedColumnName("RiskFieldName", "R4_4Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Falls between Levels", @"Falls between Levels", colHhsrsAttributes022));


                                        MappedColumnNameCollection colHhsrsAttributes023 = new MappedColumnNameCollection();
                                        // Group 4 item 5 maps the R4_5 columns.
                                        colHhsrsAttributes023.Add(new MappedColumnName("CostFieldName", "R4_5Cost"));
                                        colHhsrsAttributes023.Add(new MappedColumnName("CompliantFieldName", "R4_5Compliant"));
                                        colHhsrsAttributes023.Add(new MappedColumnName("RiskFieldName", "R4_5Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Electrical Hazards", @"Electrical Hazards", colHhsrsAttributes023));


                                        MappedColumnNameCollection colHhsrsAttributes024 = new MappedColumnNameCollection();
                                        // Group 4 item 6 maps the R4_6 columns.
                                        colHhsrsAttributes024.Add(new MappedColumnName("CostFieldName", "R4_6Cost"));
                                        colHhsrsAttributes024.Add(new MappedColumnName("CompliantFieldName", "R4_6Compliant"));
                                        colHhsrsAttributes024.Add(new MappedColumnName("RiskFieldName", "R4_6Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Fire", @"Fire", colHhsrsAttributes024));


                                        MappedColumnNameCollection colHhsrsAttributes025 = new MappedColumnNameCollection();
                                        // Group 4 item 7 maps the R4_7 columns.
                                        colHhsrsAttributes025.Add(new MappedColumnName("CostFieldName", "R4_7Cost"));
                                        colHhsrsAttributes025.Add(new MappedColumnName("CompliantFieldName", "R4_7Compliant"));
                                        colHhsrsAttributes025.Add(new MappedColumnName("RiskFieldName", "R4_7Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Hot Surfaces and Materials", @"Hot Surfaces and Materials", colHhsrsAttributes025));


                                        MappedColumnNameCollection colHhsrsAttributes026 = new MappedColumnNameCollection();
                                        // Group 4 item 8 maps the R4_8 columns.
                                        colHhsrsAttributes026.Add(new MappedColumnName("CostFieldName", "R4_8Cost"));
                                        colHhsrsAttributes026.Add(new MappedColumnName("CompliantFieldName", "R4_8Compliant"));
                                        colHhsrsAttributes026.Add(new MappedColumnName("RiskFieldName", "R4_8Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Collision and Entrapment", @"Collision and Entrapment", colHhsrsAttributes026));


                                        MappedColumnNameCollection colHhsrsAttributes027 = new MappedColumnNameCollection();
                                        // Group 4 item 9 maps the R4_9 columns.
                                        colHhsrsAttributes027.Add(new MappedColumnName("CostFieldName", "R4_9Cost"));
                                        colHhsrsAttributes027.Add(new MappedColumnName("CompliantFieldName", "R4_9Compliant"));
                                        colHhsrsAttributes027.Add(new MappedColumnName("RiskFieldName", "R4_9Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Explosions", @"Explosions", colHhsrsAttributes027));


                                        MappedColumnNameCollection colHhsrsAttributes028 = new MappedColumnNameCollection();
                                        // Group 4 item 10 maps the R4_10 columns.
                                        colHhsrsAttributes028.Add(new MappedColumnName("CostFieldName", "R4_10Cost"));
                                        colHhsrsAttributes028.Add(new MappedColumnName("CompliantFieldName", "R4_10Compliant"));
                                        colHhsrsAttributes028.Add(new MappedColumnName("RiskFieldName", "R4_10Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Ergonomics", @"Ergonomics", colHhsrsAttributes028));


                                        MappedColumnNameCollection colHhsrsAttributes029 = new MappedColumnNameCollection();
                                        // Structural collapse, R4_11, is the 29th and last hazard.
                                        colHhsrsAttributes029.Add(new MappedColumnName("CostFieldName", "R4_11Cost"));
                                        colHhsrsAttributes029.Add(new MappedColumnName("CompliantFieldName", "R4_11Compliant"));
                                        colHhsrsAttributes029.Add(new MappedColumnName("RiskFieldName", "R4_11Risk"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents - Structural Collapse and Failing Elements", @"Structural Collapse and Failing Elements", colHhsrsAttributes029));
                                        
                                
                                    }
                                    else
                                    {

                                        // At heading level the four hazard groups map to the R1 to
                                        // R4 total columns.
                                        MappedColumnNameCollection colHhsrsAttributes001 = new MappedColumnNameCollection();
                                        // Heading-level hazard groups map R1Cost and R1Compliant
                                        // through R4; the IsWhqsAttributeField heading list uses
                                        // the same column names for its first four headings, so
                                        // the classification check, not the name, decides what
                                        // they mean.
                                        colHhsrsAttributes001.Add(new MappedColumnName("CostFieldName", "R1Cost"));
                                        colHhsrsAttributes001.Add(new MappedColumnName("CompliantFieldName", "R1Compliant"));

                                        // The text is the group name alone, with no item part.
                                        objFieldValues.Add(new FieldValue("Physiological Requirements", @"Physiological Requirements", colHhsrsAttributes001));


                                        MappedColumnNameCollection colHhsrsAttributes002 = new MappedColumnNameCollection();
                                        // Psychological Requirements maps the R2 totals.
                                        colHhsrsAttributes002.Add(new MappedColumnName("CostFieldName", "R2Cost"));
                                        colHhsrsAttributes002.Add(new MappedColumnName("CompliantFieldName", "R2Compliant"));

                                        objFieldValues.Add(new FieldValue("Psychological Requirements", @"Psychological Requirements", colHhsrsAttributes002));

                                        MappedColumnNameCollection colHhsrsAttributes003 = new MappedColumnNameCollection();
                                        // Protection against Infection maps the R3 totals.
                                        colHhsrsAttributes003.Add(new MappedColumnName("CostFieldName", "R3Cost"));
                                        colHhsrsAttributes003.Add(new MappedColumnName("CompliantFieldName", "R3Compliant"));

                                        objFieldValues.Add(new FieldValue("Protection against Infection", @"Protection against Infection", colHhsrsAttributes003));

                                        MappedColumnNameCollection colHhsrsAttributes004 = new MappedColumnNameCollection();
                                        // Protection against Accidents, mapped to R4, ends the
                                        // four-entry heading list.
                                        colHhsrsAttributes004.Add(new MappedColumnName("CostFieldName", "R4Cost"));
                                        colHhsrsAttributes004.Add(new MappedColumnName("CompliantFieldName", "R4Compliant"));

                                        objFieldValues.Add(new FieldValue("Protection against Accidents", @"Protection against Accidents", colHhsrsAttributes004));

                                    }
                                
                                }
                                else if (new DataDictionary().IsEcohomesAttributeField(this.ParentSurveyModule.SurveyModule, this.DatabaseFieldName))
                                {

                                    // Each credit maps a single CreditFieldName role, and its
                                    // value and display text are the raw column name.
                                    if (this.DatabaseFieldName == "Attribute")
                                    {


                                        #region ***ECOHOMES ATTRIBUTES***


                                        // Man1
                                        MappedColumnNameCollection colEcohomesAttributes001 = new MappedColumnNameCollection();
                                        colEcohomesAttributes001 = new MappedColumnNameCollection();
                                        // Each credit entry maps one CreditFieldName role, and the
                                        // column name, value text and display text are the same
                                        // string, so Man1 maps column Man1 and shows as Man1.
                                        colEcohomesAttributes001.Add(new MappedColumnName("CreditFieldName", "Man1"));

                                        // With no heading in the text, long and short text match,
                                        // unlike the "Heading - Item" entries in the other
                                        // branches.
                                        objFieldValues.Add(new FieldValue(@"Man1", @"Man1", colEcohomesAttributes001));


                                        // Man1a
                                        MappedColumnNameCollection colEcohomesAttributes002 = new MappedColumnNameCollection();
                                        colEcohomesAttributes002 = new MappedColumnNameCollection();
                                        // Man1a is a sub-credit of Man1 and gets a column of its
                                        // own; nothing links the two entries in code.
                                        colEcohomesAttributes002.Add(new MappedColumnName("CreditFieldName", "Man1a"));

                                        objFieldValues.Add(new FieldValue(@"Man1a", @"Man1a", colEcohomesAttributes002));

                                        // Man1b
                                        MappedColumnNameCollection colEcohomesAttributes003 = new MappedColumnNameCollection();
                                        colEcohomesAttributes003 = new MappedColumnNameCollection();
                                        colEcohomesAttributes003.Add(new MappedColumnName("CreditFieldName", "Man1b"));

                                        objFieldValues.Add(new FieldValue(@"Man1b", @"Man1b", colEcohomesAttributes003));

                                        // Man1bOption1
                                        MappedColumnNameCollection colEcohomesAttributes004 = new MappedColumnNameCollection();
                                        colEcohomesAttributes004 = new MappedColumnNameCollection();
                                        // Option entries keep the full option suffix in the column
                                        // name, such as Man1bOption1.
                                        colEcohomesAttributes004.Add(new MappedColumnName("CreditFieldName", "Man1bOption1"));

                                        objFieldValues.Add(new FieldValue(@"Man1bOption1", @"Man1bOption1", colEcohomesAttributes004));

                                        // Man1bOption2
                                        MappedColumnNameCollection colEcohomesAttributes005 = new MappedColumnNameCollection();
                                        colEcohomesAttributes005 = new MappedColumnNameCollection();
                                        colEcohomesAttributes005.Add(new MappedColumnName("CreditFieldName", "Man1bOption2"));

                                        objFieldValues.Add(new FieldValue(@"Man1bOption2", @"Man1bOption2", colEcohomesAttributes005));

                                        // Man2
                                        MappedColumnNameCollection colEcohomesAttributes006 = new MappedColumnNameCollection();
                                        colEcohomesAttributes006 = new MappedColumnNameCollection();
                                        // Man2 starts the next credit within the first sixteen
                                        // entries, all sharing the Man prefix.
                                        colEcohomesAttributes006.Add(new MappedColumnName("CreditFieldName", "Man2"));

                                        objFieldValues.Add(new FieldValue(@"Man2", @"Man2", colEcohomesAttributes006));

                                        // Man2a
                                        MappedColumnNameCollection colEcohomesAttributes007 = new MappedColumnNameCollection();
                                        colEcohomesAttributes007 = new MappedColumnNameCollection();
                                        colEcohomesAttributes007.Add(new MappedColumnName("CreditFieldName", "Man2a"));

                                        objFieldValues.Add(new FieldValue(@"Man2a", @"Man2a", colEcohomesAttributes007));

                                        // Man2b
                                        MappedColumnNameCollection colEcohomesAttributes008 = new MappedColumnNameCollection();
                                        colEcohomesAttributes008 = new MappedColumnNameCollection();
                                        colEcohomesAttributes008.Add(new MappedColumnName("CreditFieldName", "Man2b"));

                                        objFieldValues.Add(new FieldValue(@"Man2b", @"Man2b", colEcohomesAttributes008));
                                        // Man3
                                        MappedColumnNameCollection colEcohomesAttributes009 = new MappedColumnNameCollection();
                                        colEcohomesAttributes009 = new MappedColumnNameCollection();
                                        // Man3 and its sub-credits map columns of the same names.
                                        colEcohomesAttributes009.Add(new MappedColumnName("CreditFieldName", "Man3"));

                                        objFieldValues.Add(new FieldValue(@"Man3", @"Man3", colEcohomesAttributes009));

                                        // Man3a
                                        MappedColumnNameCollection colEcohomesAttributes010 = new MappedColumnNameCollection();
                                        colEcohomesAttributes010 = new MappedColumnNameCollection();
                                        colEcohomesAttributes010.Add(new MappedColumnName("CreditFieldName", "Man3a"));

                                        objFieldValues.Add(new FieldValue(@"Man3a", @"Man3a", colEcohomesAttributes010));
                                        // Man3b
                                        MappedColumnNameCollection colEcohomesAttributes011 = new MappedColumnNameCollection();
                                        colEcohomesAttributes011 = new MappedColumnNameCollection();
                                        colEcohomesAttributes011.Add(new MappedColumnName("CreditFieldName", "Man3b"));

                                        objFieldValues.Add(new FieldValue(@"Man3b", @"Man3b", colEcohomesAttributes011));

                                        // Man4
                                        MappedColumnNameCollection colEcohomesAttributes012 = new MappedColumnNameCollection();
                                        colEcohomesAttributes012 = new MappedColumnNameCollection();
                                        // Man4 leads the last Man credits, which include the
                                        // Option1a and Option1b forms.
                                        colEcohomesAttributes012.Add(new MappedColumnName("CreditFieldName", "Man4"));

                                        objFieldValues.Add(new FieldValue(@"Man4", @"Man4", colEcohomesAttributes012));

                                        // Man4a
                                        MappedColumnNameCollection colEcohomesAttributes013 = new MappedColumnNameCollection();
                                        colEcohomesAttributes013 = new MappedColumnNameCollection();
                                        colEcohomesAttributes013.Add(new MappedColumnName("CreditFieldName", "Man4a"));

                                        objFieldValues.Add(new FieldValue(@"Man4a", @"Man4a", colEcohomesAttributes013));

                                        // Man4aOption1a
                                        MappedColumnNameCollection colEcohomesAttributes014 = new MappedColumnNameCollection();
                                        colEcohomesAttributes014 = new MappedColumnNameCollection();
                                        // Here the option suffix itself carries a letter,
                                        // Man4aOption1a, so the name must be copied in full.
                                        colEcohomesAttributes014.Add(new MappedColumnName("CreditFieldName", "Man4aOption1a"));

                                        objFieldValues.Add(new FieldValue(@"Man4aOption1a", @"Man4aOption1a", colEcohomesAttributes014));

                                        // Man4aOption1b
                                        MappedColumnNameCollection colEcohomesAttributes015 = new MappedColumnNameCollection();
                                        colEcohomesAttributes015 = new MappedColumnNameCollection();
                                        colEcohomesAttributes015.Add(new MappedColumnName("CreditFieldName", "Man4aOption1b"));

                                        objFieldValues.Add(new FieldValue(@"Man4aOption1b", @"Man4aOption1b", colEcohomesAttributes015));

                                        // Man4aOption2
                                        MappedColumnNameCollection colEcohomesAttributes016 = new MappedColumnNameCollection();
                                        colEcohomesAttributes016 = new MappedColumnNameCollection();
                                        colEcohomesAttributes016.Add(new MappedColumnName("CreditFieldName", "Man4aOption2"));

                                        // Man4aOption2 is the sixteenth and last Man entry.
                                        objFieldValues.Add(new FieldValue(@"Man4aOption2", @"Man4aOption2", colEcohomesAttributes016));

                                        // Ene1
                                        MappedColumnNameCollection colEcohomesAttributes017 = new MappedColumnNameCollection();
                                        colEcohomesAttributes017 = new MappedColumnNameCollection();
                                        // Ene1 starts the energy credits, entries 17 to 50, the
                                        // largest group in the list.
                                        colEcohomesAttributes017.Add(new MappedColumnName("CreditFieldName", "Ene1"));

                                        objFieldValues.Add(new FieldValue(@"Ene1", @"Ene1", colEcohomesAttributes017));

                                        // Ene1a
                                        MappedColumnNameCollection colEcohomesAttributes018 = new MappedColumnNameCollection();
                                        colEcohomesAttributes018 = new MappedColumnNameCollection();
                                        colEcohomesAttributes018.Add(new MappedColumnName("CreditFieldName", "Ene1a"));

                                        objFieldValues.Add(new FieldValue(@"Ene1a", @"Ene1a", colEcohomesAttributes018));

                                        // Ene1aOption1
                                        MappedColumnNameCollection colEcohomesAttributes019 = new MappedColumnNameCollection();
                                        colEcohomesAttributes019 = new MappedColumnNameCollection();
                                        // Ene1aOption1 maps a column of the same name.
                                        colEcohomesAttributes019.Add(new MappedColumnName("CreditFieldName", "Ene1aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Ene1aOption1", @"Ene1aOption1", colEcohomesAttributes019));

                                        // Ene1aOption2
                                        MappedColumnNameCollection colEcohomesAttributes020 = new MappedColumnNameCollection();
                                        colEcohomesAttributes020 = new MappedColumnNameCollection();
                                        colEcohomesAttributes020.Add(new MappedColumnName("CreditFieldName", "Ene1aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Ene1aOption2", @"Ene1aOption2", colEcohomesAttributes020));

                                        // Ene1b
                                        MappedColumnNameCollection colEcohomesAttributes021 = new MappedColumnNameCollection();
                                        colEcohomesAttributes021 = new MappedColumnNameCollection();
                                        // Ene1b maps a column of the same name.
                                        colEcohomesAttributes021.Add(new MappedColumnName("CreditFieldName", "Ene1b"));

                                        objFieldValues.Add(new FieldValue(@"Ene1b", @"Ene1b", colEcohomesAttributes021));

                                        // Ene1bOption1
                                        MappedColumnNameCollection colEcohomesAttributes022 = new MappedColumnNameCollection();
                                        colEcohomesAttributes022 = new MappedColumnNameCollection();
                                        colEcohomesAttributes022.Add(new MappedColumnName("CreditFieldName", "Ene1bOption1"));

                                        objFieldValues.Add(new FieldValue(@"Ene1bOption1", @"Ene1bOption1", colEcohomesAttributes022));

                                        // Ene1bOption2
                                        MappedColumnNameCollection colEcohomesAttributes023 = new MappedColumnNameCollection();
                                        colEcohomesAttributes023 = new MappedColumnNameCollection();
                                        colEcohomesAttributes023.Add(new MappedColumnName("CreditFieldName", "Ene1bOption2"));

                                        objFieldValues.Add(new FieldValue(@"Ene1bOption2", @"Ene1bOption2", colEcohomesAttributes023));

                                        // Ene1bOption3
                                        MappedColumnNameCollection colEcohomesAttributes024 = new MappedColumnNameCollection();
                                        colEcohomesAttributes024 = new MappedColumnNameCollection();
                                        colEcohomesAttributes024.Add(new MappedColumnName("CreditFieldName", "Ene1bOption3"));

                                        // Ene1bOption3 is the third option under Ene1b.
                                        objFieldValues.Add(new FieldValue(@"Ene1bOption3", @"Ene1bOption3", colEcohomesAttributes024));

                                        // Ene1c
                                        MappedColumnNameCollection colEcohomesAttributes025 = new MappedColumnNameCollection();
                                        colEcohomesAttributes025 = new MappedColumnNameCollection();
                                        colEcohomesAttributes025.Add(new MappedColumnName("CreditFieldName", "Ene1c"));

                                        objFieldValues.Add(new FieldValue(@"Ene1c", @"Ene1c", colEcohomesAttributes025));
                                        // Ene1d
                                        MappedColumnNameCollection colEcohomesAttributes026 = new MappedColumnNameCollection();
                                        colEcohomesAttributes026 = new MappedColumnNameCollection();
                                        colEcohomesAttributes026.Add(new MappedColumnName("CreditFieldName", "Ene1d"));

                                        objFieldValues.Add(new FieldValue(@"Ene1d", @"Ene1d", colEcohomesAttributes026));
                                        // Ene1e
                                        MappedColumnNameCollection colEcohomesAttributes027 = new MappedColumnNameCollection();
                                        colEcohomesAttributes027 = new MappedColumnNameCollection();
                                        colEcohomesAttributes027.Add(new MappedColumnName("CreditFieldName", "Ene1e"));

                                        // Ene1e maps a column of the same name.
                                        objFieldValues.Add(new FieldValue(@"Ene1e", @"Ene1e", colEcohomesAttributes027));

                                        // Ene1eOption1
                                        MappedColumnNameCollection colEcohomesAttributes028 = new MappedColumnNameCollection();
                                        colEcohomesAttributes028 = new MappedColumnNameCollection();
                                        colEcohomesAttributes028.Add(new MappedColumnName("CreditFieldName", "Ene1eOption1"));

                                        objFieldValues.Add(new FieldValue(@"Ene1eOption1", @"Ene1eOption1", colEcohomesAttributes028));

                                        // Ene1eOption2
                                        MappedColumnNameCollection colEcohomesAttributes029 = new MappedColumnNameCollection();
                                        colEcohomesAttributes029 = new MappedColumnNameCollection();
                                        colEcohomesAttributes029.Add(new MappedColumnName("CreditFieldName", "Ene1eOption2"));

                                        objFieldValues.Add(new FieldValue(@"Ene1eOption2", @"Ene1eOption2", colEcohomesAttributes029));

                                        // Ene1eOption3
                                        MappedColumnNameCollection colEcohomesAttributes030 = new MappedColumnNameCollection();
                                        colEcohomesAttributes030 = new MappedColumnNameCollection();
                                        colEcohomesAttributes030.Add(new MappedColumnName("CreditFieldName", "Ene1eOption3"));

                                        objFieldValues.Add(new FieldValue(@"Ene1eOption3", @"Ene1eOption3", colEcohomesAttributes030));
                                        // Ene1f
                                        MappedColumnNameCollection colEcohomesAttributes031 = new MappedColumnNameCollection();
                                        colEcohomesAttributes031 = new MappedColumnNameCollection();
                                        colEcohomesAttributes031.Add(new MappedColumnName("CreditFieldName", "Ene1f"));

                                        // Ene1f is the last Ene1 sub-credit.
                                        objFieldValues.Add(new FieldValue(@"Ene1f", @"Ene1f", colEcohomesAttributes031));

                                        // Ene2
                                        MappedColumnNameCollection colEcohomesAttributes032 = new MappedColumnNameCollection();
                                        colEcohomesAttributes032 = new MappedColumnNameCollection();
                                        // Ene2 and its sub-credits a to d follow.
                                        colEcohomesAttributes032.Add(new MappedColumnName("CreditFieldName", "Ene2"));

                                        objFieldValues.Add(new FieldValue(@"Ene2", @"Ene2", colEcohomesAttributes032));

                                        // Ene2a
                                        MappedColumnNameCollection colEcohomesAttributes033 = new MappedColumnNameCollection();
                                        colEcohomesAttributes033 = new MappedColumnNameCollection();
                                        colEcohomesAttributes033.Add(new MappedColumnName("CreditFieldName", "Ene2a"));

                                        objFieldValues.Add(new FieldValue(@"Ene2a", @"Ene2a", colEcohomesAttributes033));
                                        
                                        // Ene2b
                                        MappedColumnNameCollection colEcohomesAttributes034 = new MappedColumnNameCollection();
                                        colEcohomesAttributes034 = new MappedColumnNameCollection();
                                        colEcohomesAttributes034.Add(new MappedColumnName("CreditFieldName", "Ene2b"));

                                        objFieldValues.Add(new FieldValue(@"Ene2b", @"Ene2b", colEcohomesAttributes034));
                                        
                                        // Ene2c
                                        MappedColumnNameCollection colEcohomesAttributes035 = new MappedColumnNameCollection();
                                        colEcohomesAttributes035 = new MappedColumnNameCollection();
                                        colEcohomesAttributes035.Add(new MappedColumnName("CreditFieldName", "Ene2c"));

                                        objFieldValues.Add(new FieldValue(@"Ene2c", @"Ene2c", colEcohomesAttributes035));

                                        // Ene2d
                                        MappedColumnNameCollection colEcohomesAttributes036 = new MappedColumnNameCollection();
                                        colEcohomesAttributes036 = new MappedColumnNameCollection();
                                        colEcohomesAttributes036.Add(new MappedColumnName("CreditFieldName", "Ene2d"));

                                        objFieldValues.Add(new FieldValue(@"Ene2d", @"Ene2d", colEcohomesAttributes036));

                                        // Ene3
                                        MappedColumnNameCollection colEcohomesAttributes037 = new MappedColumnNameCollection();
                                        colEcohomesAttributes037 = new MappedColumnNameCollection();
                                        // Ene3 maps a column of the same name.
                                        colEcohomesAttributes037.Add(new MappedColumnName("CreditFieldName", "Ene3"));

                                        objFieldValues.Add(new FieldValue(@"Ene3", @"Ene3", colEcohomesAttributes037));

                                        // Ene3a
                                        MappedColumnNameCollection colEcohomesAttributes038 = new MappedColumnNameCollection();
                                        colEcohomesAttributes038 = new MappedColumnNameCollection();
                                        colEcohomesAttributes038.Add(new MappedColumnName("CreditFieldName", "Ene3a"));

                                        objFieldValues.Add(new FieldValue(@"Ene3a", @"Ene3a", colEcohomesAttributes038));
                                        
                                        // Ene3aOption1
                                        MappedColumnNameCollection colEcohomesAttributes039 = new MappedColumnNameCollection();
                                        colEcohomesAttributes039 = new MappedColumnNameCollection();
                                        colEcohomesAttributes039.Add(new MappedColumnName("CreditFieldName", "Ene3aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Ene3aOption1", @"Ene3aOption1", colEcohomesAttributes039));

                                        // Ene3aOption2
                                        MappedColumnNameCollection colEcohomesAttributes040 = new MappedColumnNameCollection();
                                        colEcohomesAttributes040 = new MappedColumnNameCollection();
                                        colEcohomesAttributes040.Add(new MappedColumnName("CreditFieldName", "Ene3aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Ene3aOption2", @"Ene3aOption2", colEcohomesAttributes040));
                                        
                                        // Ene3b
                                        MappedColumnNameCollection colEcohomesAttributes041 = new MappedColumnNameCollection();
                                        colEcohomesAttributes041 = new MappedColumnNameCollection();
                                        colEcohomesAttributes041.Add(new MappedColumnName("CreditFieldName", "Ene3b"));

                                        objFieldValues.Add(new FieldValue(@"Ene3b", @"Ene3b", colEcohomesAttributes041));
                                        
                                        // Ene4
                                        MappedColumnNameCollection colEcohomesAttributes042 = new MappedColumnNameCollection();
                                        colEcohomesAttributes042 = new MappedColumnNameCollection();
                                        // Ene4 maps a column of the same name.
                                        colEcohomesAttributes042.Add(new MappedColumnName("CreditFieldName", "Ene4"));

                                        objFieldValues.Add(new FieldValue(@"Ene4", @"Ene4", colEcohomesAttributes042));

                                        // Ene4a
                                        MappedColumnNameCollection colEcohomesAttributes043 = new MappedColumnNameCollection();
                                        colEcohomesAttributes043 = new MappedColumnNameCollection();
                                        colEcohomesAttributes043.Add(new MappedColumnName("CreditFieldName", "Ene4a"));

                                        objFieldValues.Add(new FieldValue(@"Ene4a", @"Ene4a", colEcohomesAttributes043));
                                        
                                        // Ene4aOption1
                                        MappedColumnNameCollection colEcohomesAttributes044 = new MappedColumnNameCollection();
                                        colEcohomesAttributes044 = new MappedColumnNameCollection();
                                        colEcohomesAttributes044.Add(new MappedColumnName("CreditFieldName", "Ene4aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Ene4aOption1", @"Ene4aOption1", colEcohomesAttributes044));

                                        // Ene4aOption2
                                        MappedColumnNameCollection colEcohomesAttributes045 = new MappedColumnNameCollection();
                                        colEcohomesAttributes045 = new MappedColumnNameCollection();
                                        colEcohomesAttributes045.Add(new MappedColumnName("CreditFieldName", "Ene4aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Ene4aOption2", @"Ene4aOption2", colEcohomesAttributes045));

                                        // Ene5
                                        MappedColumnNameCollection colEcohomesAttributes046 = new MappedColumnNameCollection();
                                        colEcohomesAttributes046 = new MappedColumnNameCollection();
                                        // Ene5 maps a column of the same name.
                                        colEcohomesAttributes046.Add(new MappedColumnName("CreditFieldName", "Ene5"));

                                        objFieldValues.Add(new FieldValue(@"Ene5", @"Ene5", colEcohomesAttributes046));

                                        // Ene5a
                                        MappedColumnNameCollection colEcohomesAttributes047 = new MappedColumnNameCollection();
                                        colEcohomesAttributes047 = new MappedColumnNameCollection();
                                        colEcohomesAttributes047.Add(new MappedColumnName("CreditFieldName", "Ene5a"));

                                        objFieldValues.Add(new FieldValue(@"Ene5a", @"Ene5a", colEcohomesAttributes047));
                                        
                                        // Ene6
                                        MappedColumnNameCollection colEcohomesAttributes048 = new MappedColumnNameCollection();
                                        colEcohomesAttributes048 = new MappedColumnNameCollection();
                                        colEcohomesAttributes048.Add(new MappedColumnName("CreditFieldName", "Ene6"));

                                        objFieldValues.Add(new FieldValue(@"Ene6", @"Ene6", colEcohomesAttributes048));

                                        // Ene6a
                                        MappedColumnNameCollection colEcohomesAttributes049 = new MappedColumnNameCollection();
                                        colEcohomesAttributes049 = new MappedColumnNameCollection();
                                        colEcohomesAttributes049.Add(new MappedColumnName("CreditFieldName", "Ene6a"));

                                        objFieldValues.Add(new FieldValue(@"Ene6a", @"Ene6a", colEcohomesAttributes049));

                                        // Ene6b
                                        MappedColumnNameCollection colEcohomesAttributes050 = new MappedColumnNameCollection();
                                        colEcohomesAttributes050 = new MappedColumnNameCollection();
                                        // Ene6b is the 50th entry and the last energy credit.
                                        colEcohomesAttributes050.Add(new MappedColumnName("CreditFieldName", "Ene6b"));

                                        objFieldValues.Add(new FieldValue(@"Ene6b", @"Ene6b", colEcohomesAttributes050));

                                        // Tra1
                                        MappedColumnNameCollection colEcohomesAttributes051 = new MappedColumnNameCollection();
                                        colEcohomesAttributes051 = new MappedColumnNameCollection();
                                        // Tra1 starts the seven transport entries, 51 to 57.
                                        colEcohomesAttributes051.Add(new MappedColumnName("CreditFieldName", "Tra1"));

                                        objFieldValues.Add(new FieldValue(@"Tra1", @"Tra1", colEcohomesAttributes051));

                                        // Tra1UrbanOption1
                                        MappedColumnNameCollection colEcohomesAttributes052 = new MappedColumnNameCollection();
                                        colEcohomesAttributes052 = new MappedColumnNameCollection();
                                        // Urban and rural options each keep their word in the
                                        // column name, such as Tra1UrbanOption1.
                                        colEcohomesAttributes052.Add(new MappedColumnName("CreditFieldName", "Tra1UrbanOption1"));

                                        objFieldValues.Add(new FieldValue(@"Tra1UrbanOption1", @"Tra1UrbanOption1", colEcohomesAttributes052));

                                        // Tra1UrbanOption2
                                        MappedColumnNameCollection colEcohomesAttributes053 = new MappedColumnNameCollection();
                                        colEcohomesAttributes053 = new MappedColumnNameCollection();
                                        colEcohomesAttributes053.Add(new MappedColumnName("CreditFieldName", "Tra1UrbanOption2"));

                                        objFieldValues.Add(new FieldValue(@"Tra1UrbanOption2", @"Tra1UrbanOption2", colEcohomesAttributes053));

                                        // Tra1RuralOption1
                                        MappedColumnNameCollection colEcohomesAttributes054 = new MappedColumnNameCollection();
                                        colEcohomesAttributes054 = new MappedColumnNameCollection();
                                        colEcohomesAttributes054.Add(new MappedColumnName("CreditFieldName", "Tra1RuralOption1"));

                                        objFieldValues.Add(new FieldValue(@"Tra1RuralOption1", @"Tra1RuralOption1", colEcohomesAttributes054));

                                        // Tra1RuralOption2
                                        MappedColumnNameCollection colEcohomesAttributes055 = new MappedColumnNameCollection();
                                        colEcohomesAttributes055 = new MappedColumnNameCollection();
                                        colEcohomesAttributes055.Add(new MappedColumnName("CreditFieldName", "Tra1RuralOption2"));

                                        objFieldValues.Add(new FieldValue(@"Tra1RuralOption2", @"Tra1RuralOption2", colEcohomesAttributes055));

                                        // Tra1RuralOption3
                                        MappedColumnNameCollection colEcohomesAttributes056 = new MappedColumnNameCollection();
                                        colEcohomesAttributes056 = new MappedColumnNameCollection();
                                        colEcohomesAttributes056.Add(new MappedColumnName("CreditFieldName", "Tra1RuralOption3"));

                                        objFieldValues.Add(new FieldValue(@"Tra1RuralOption3", @"Tra1RuralOption3", colEcohomesAttributes056));

                                        // Tra1RuralOption4
                                        MappedColumnNameCollection colEcohomesAttributes057 = new MappedColumnNameCollection();
                                        colEcohomesAttributes057 = new MappedColumnNameCollection();
                                        // Tra1RuralOption4 ends the transport entries.
                                        colEcohomesAttributes057.Add(new MappedColumnName("CreditFieldName", "Tra1RuralOption4"));

                                        objFieldValues.Add(new FieldValue(@"Tra1RuralOption4", @"Tra1RuralOption4", colEcohomesAttributes057));


                                        // Pol1
                                        MappedColumnNameCollection colEcohomesAttributes058 = new MappedColumnNameCollection();
                                        colEcohomesAttributes058 = new MappedColumnNameCollection();
                                        // Pol1 starts the four pollution entries, 58 to 61.
                                        colEcohomesAttributes058.Add(new MappedColumnName("CreditFieldName", "Pol1"));

                                        objFieldValues.Add(new FieldValue(@"Pol1", @"Pol1", colEcohomesAttributes058));

                                        // Pol1a
                                        MappedColumnNameCollection colEcohomesAttributes059 = new MappedColumnNameCollection();
                                        colEcohomesAttributes059 = new MappedColumnNameCollection();
                                        colEcohomesAttributes059.Add(new MappedColumnName("CreditFieldName", "Pol1a"));

                                        objFieldValues.Add(new FieldValue(@"Pol1a", @"Pol1a", colEcohomesAttributes059));

                                        // Pol1aOption1
                                        MappedColumnNameCollection colEcohomesAttributes060 = new MappedColumnNameCollection();
                                        colEcohomesAttributes060 = new MappedColumnNameCollection();
                                        colEcohomesAttributes060.Add(new MappedColumnName("CreditFieldName", "Pol1aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Pol1aOption1", @"Pol1aOption1", colEcohomesAttributes060));

                                        // Pol1aOption2
                                        MappedColumnNameCollection colEcohomesAttributes061 = new MappedColumnNameCollection();
                                        colEcohomesAttributes061 = new MappedColumnNameCollection();
                                        colEcohomesAttributes061.Add(new MappedColumnName("CreditFieldName", "Pol1aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Pol1aOption2", @"Pol1aOption2", colEcohomesAttributes061));


                                        // Wat1
                                        MappedColumnNameCollection colEcohomesAttributes062 = new MappedColumnNameCollection();
                                        colEcohomesAttributes062 = new MappedColumnNameCollection();
                                        // Wat1 starts the water entries, 62 to 76.
                                        colEcohomesAttributes062.Add(new MappedColumnName("CreditFieldName", "Wat1"));

                                        objFieldValues.Add(new FieldValue(@"Wat1", @"Wat1", colEcohomesAttributes062));

                                        // Wat1a
                                        MappedColumnNameCollection colEcohomesAttributes063 = new MappedColumnNameCollection();
                                        colEcohomesAttributes063 = new MappedColumnNameCollection();
                                        colEcohomesAttributes063.Add(new MappedColumnName("CreditFieldName", "Wat1a"));

                                        objFieldValues.Add(new FieldValue(@"Wat1a", @"Wat1a", colEcohomesAttributes063));

                                        // Wat1b
                                        MappedColumnNameCollection colEcohomesAttributes064 = new MappedColumnNameCollection();
                                        colEcohomesAttributes064 = new MappedColumnNameCollection();
                                        colEcohomesAttributes064.Add(new MappedColumnName("CreditFieldName", "Wat1b"));

                                        objFieldValues.Add(new FieldValue(@"Wat1b", @"Wat1b", colEcohomesAttributes064));

                                        // Wat1c
                                        MappedColumnNameCollection colEcohomesAttributes065 = new MappedColumnNameCollection();
                                        colEcohomesAttributes065 = new MappedColumnNameCollection();
                                        colEcohomesAttributes065.Add(new MappedColumnName("CreditFieldName", "Wat1c"));

                                        objFieldValues.Add(new FieldValue(@"Wat1c", @"Wat1c", colEcohomesAttributes065));

                                        // Wat1cOption1
                                        MappedColumnNameCollection colEcohomesAttributes066 = new MappedColumnNameCollection();
                                        colEcohomesAttributes066 = new MappedColumnNameCollection();
                                        // Wat1cOption1 maps a column of the same name.
                                        colEcohomesAttributes066.Add(new MappedColumnName("CreditFieldName", "Wat1cOption1"));

                                        objFieldValues.Add(new FieldValue(@"Wat1cOption1", @"Wat1cOption1", colEcohomesAttributes066));

                                        // Wat1cOption2
                                        MappedColumnNameCollection colEcohomesAttributes067 = new MappedColumnNameCollection();
                                        colEcohomesAttributes067 = new MappedColumnNameCollection();
                                        colEcohomesAttributes067.Add(new MappedColumnName("CreditFieldName", "Wat1cOption2"));

                                        objFieldValues.Add(new FieldValue(@"Wat1cOption2", @"Wat1cOption2", colEcohomesAttributes067));

                                        // Wat1cOption3
                                        MappedColumnNameCollection colEcohomesAttributes068 = new MappedColumnNameCollection();
                                        colEcohomesAttributes068 = new MappedColumnNameCollection();
                                        colEcohomesAttributes068.Add(new MappedColumnName("CreditFieldName", "Wat1cOption3"));

                                        objFieldValues.Add(new FieldValue(@"Wat1cOption3", @"Wat1cOption3", colEcohomesAttributes068));

                                        // Wat1d
                                        MappedColumnNameCollection colEcohomesAttributes069 = new MappedColumnNameCollection();
                                        colEcohomesAttributes069 = new MappedColumnNameCollection();
                                        colEcohomesAttributes069.Add(new MappedColumnName("CreditFieldName", "Wat1d"));

                                        objFieldValues.Add(new FieldValue(@"Wat1d", @"Wat1d", colEcohomesAttributes069));
                                        // Wat1e
                                        MappedColumnNameCollection colEcohomesAttributes070 = new MappedColumnNameCollection();
                                        colEcohomesAttributes070 = new MappedColumnNameCollection();
                                        // Wat1e maps a column of the same name.
                                        colEcohomesAttributes070.Add(new MappedColumnName("CreditFieldName", "Wat1e"));

                                        objFieldValues.Add(new FieldValue(@"Wat1e", @"Wat1e", colEcohomesAttributes070));

                                        // Wat1f
                                        MappedColumnNameCollection colEcohomesAttributes071 = new MappedColumnNameCollection();
                                        colEcohomesAttributes071 = new MappedColumnNameCollection();
                                        colEcohomesAttributes071.Add(new MappedColumnName("CreditFieldName", "Wat1f"));

                                        objFieldValues.Add(new FieldValue(@"Wat1f", @"Wat1f", colEcohomesAttributes071));

                                        // Wat1g
                                        MappedColumnNameCollection colEcohomesAttributes072 = new MappedColumnNameCollection();
                                        colEcohomesAttributes072 = new MappedColumnNameCollection();
                                        colEcohomesAttributes072.Add(new MappedColumnName("CreditFieldName", "Wat1g"));

                                        objFieldValues.Add(new FieldValue(@"Wat1g", @"Wat1g", colEcohomesAttributes072));
                                        
                                        // Wat1h
                                        MappedColumnNameCollection colEcohomesAttributes073 = new MappedColumnNameCollection();
                                        colEcohomesAttributes073 = new MappedColumnNameCollection();
                                        colEcohomesAttributes073.Add(new MappedColumnName("CreditFieldName", "Wat1h"));

                                        objFieldValues.Add(new FieldValue(@"Wat1h", @"Wat1h", colEcohomesAttributes073));

                                        // Wat1i
                                        MappedColumnNameCollection colEcohomesAttributes074 = new MappedColumnNameCollection();
                                        colEcohomesAttributes074 = new MappedColumnNameCollection();
                                        colEcohomesAttributes074.Add(new MappedColumnName("CreditFieldName", "Wat1i"));

                                        objFieldValues.Add(new FieldValue(@"Wat1i", @"Wat1i", colEcohomesAttributes074));
                                        
                                        // Wat2
                                        MappedColumnNameCollection colEcohomesAttributes075 = new MappedColumnNameCollection();
                                        colEcohomesAttributes075 = new MappedColumnNameCollection();
                                        // Wat2 and Wat2a close the water group.
                                        colEcohomesAttributes075.Add(new MappedColumnName("CreditFieldName", "Wat2"));

                                        objFieldValues.Add(new FieldValue(@"Wat2", @"Wat2", colEcohomesAttributes075));
                                        
                                        // Wat2a
                                        MappedColumnNameCollection colEcohomesAttributes076 = new MappedColumnNameCollection();
                                        colEcohomesAttributes076 = new MappedColumnNameCollection();
                                        colEcohomesAttributes076.Add(new MappedColumnName("CreditFieldName", "Wat2a"));

                                        objFieldValues.Add(new FieldValue(@"Wat2a", @"Wat2a", colEcohomesAttributes076));

                                        // Hea1
                                        MappedColumnNameCollection colEcohomesAttributes077 = new MappedColumnNameCollection();
                                        colEcohomesAttributes077 = new MappedColumnNameCollection();
                                        // Hea1 starts the ten health entries, 77 to 86.
                                        colEcohomesAttributes077.Add(new MappedColumnName("CreditFieldName", "Hea1"));

                                        objFieldValues.Add(new FieldValue(@"Hea1", @"Hea1", colEcohomesAttributes077));

                                        // Hea1a
                                        MappedColumnNameCollection colEcohomesAttributes078 = new MappedColumnNameCollection();
                                        colEcohomesAttributes078 = new MappedColumnNameCollection();
                                        colEcohomesAttributes078.Add(new MappedColumnName("CreditFieldName", "Hea1a"));

                                        objFieldValues.Add(new FieldValue(@"Hea1a", @"Hea1a", colEcohomesAttributes078));
                                        
                                        // Hea2
                                        MappedColumnNameCollection colEcohomesAttributes079 = new MappedColumnNameCollection();
                                        colEcohomesAttributes079 = new MappedColumnNameCollection();
                                        colEcohomesAttributes079.Add(new MappedColumnName("CreditFieldName", "Hea2"));

                                        objFieldValues.Add(new FieldValue(@"Hea2", @"Hea2", colEcohomesAttributes079));

                                        // Hea2a
                                        MappedColumnNameCollection colEcohomesAttributes080 = new MappedColumnNameCollection();
                                        colEcohomesAttributes080 = new MappedColumnNameCollection();
                                        colEcohomesAttributes080.Add(new MappedColumnName("CreditFieldName", "Hea2a"));

                                        objFieldValues.Add(new FieldValue(@"Hea2a", @"Hea2a", colEcohomesAttributes080));
                                        
                                        // Hea3
                                        MappedColumnNameCollection colEcohomesAttributes081 = new MappedColumnNameCollection();
                                        colEcohomesAttributes081 = new MappedColumnNameCollection();
                                        colEcohomesAttributes081.Add(new MappedColumnName("CreditFieldName", "Hea3"));

                                        objFieldValues.Add(new FieldValue(@"Hea3", @"Hea3", colEcohomesAttributes081));

                                        // Hea3a
                                        MappedColumnNameCollection colEcohomesAttributes082 = new MappedColumnNameCollection();
                                        colEcohomesAttributes082 = new MappedColumnNameCollection();
                                        colEcohomesAttributes082.Add(new MappedColumnName("CreditFieldName", "Hea3a"));

                                        objFieldValues.Add(new FieldValue(@"Hea3a", @"Hea3a", colEcohomesAttributes082));

                                        // Hea3aOption1
                                        MappedColumnNameCollection colEcohomesAttributes083 = new MappedColumnNameCollection();
                                        colEcohomesAttributes083 = new MappedColumnNameCollection();
                                        // Hea3a has four options, the most of any sub-credit in
                                        // this list.
                                        colEcohomesAttributes083.Add(new MappedColumnName("CreditFieldName", "Hea3aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Hea3aOption1", @"Hea3aOption1", colEcohomesAttributes083));

                                        // Hea3aOption2
                                        MappedColumnNameCollection colEcohomesAttributes084 = new MappedColumnNameCollection();
                                        colEcohomesAttributes084 = new MappedColumnNameCollection();
                                        colEcohomesAttributes084.Add(new MappedColumnName("CreditFieldName", "Hea3aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Hea3aOption2", @"Hea3aOption2", colEcohomesAttributes084));
                                        
                                        // Hea3aOption3
                                        MappedColumnNameCollection colEcohomesAttributes085 = new MappedColumnNameCollection();
                                        colEcohomesAttributes085 = new MappedColumnNameCollection();
                                        colEcohomesAttributes085.Add(new MappedColumnName("CreditFieldName", "Hea3aOption3"));

                                        objFieldValues.Add(new FieldValue(@"Hea3aOption3", @"Hea3aOption3", colEcohomesAttributes085));

                                        // Hea3aOption4
                                        MappedColumnNameCollection colEcohomesAttributes086 = new MappedColumnNameCollection();
                                        colEcohomesAttributes086 = new MappedColumnNameCollection();
                                        colEcohomesAttributes086.Add(new MappedColumnName("CreditFieldName", "Hea3aOption4"));

                                        objFieldValues.Add(new FieldValue(@"Hea3aOption4", @"Hea3aOption4", colEcohomesAttributes086));

                                        // Was1
                                        MappedColumnNameCollection colEcohomesAttributes087 = new MappedColumnNameCollection();
                                        colEcohomesAttributes087 = new MappedColumnNameCollection();
                                        // Was1 starts the waste entries, 87 to 97.
                                        colEcohomesAttributes087.Add(new MappedColumnName("CreditFieldName", "Was1"));

                                        objFieldValues.Add(new FieldValue(@"Was1", @"Was1", colEcohomesAttributes087));

                                        // Was1a
                                        MappedColumnNameCollection colEcohomesAttributes088 = new MappedColumnNameCollection();
                                        colEcohomesAttributes088 = new MappedColumnNameCollection();
                                        colEcohomesAttributes088.Add(new MappedColumnName("CreditFieldName", "Was1a"));

                                        objFieldValues.Add(new FieldValue(@"Was1a", @"Was1a", colEcohomesAttributes088));

                                        // Was1b
                                        MappedColumnNameCollection colEcohomesAttributes089 = new MappedColumnNameCollection();
                                        colEcohomesAttributes089 = new MappedColumnNameCollection();
                                        colEcohomesAttributes089.Add(new MappedColumnName("CreditFieldName", "Was1b"));

                                        objFieldValues.Add(new FieldValue(@"Was1b", @"Was1b", colEcohomesAttributes089));

                                        // Was1c
                                        MappedColumnNameCollection colEcohomesAttributes090 = new MappedColumnNameCollection();
                                        colEcohomesAttributes090 = new MappedColumnNameCollection();
                                        colEcohomesAttributes090.Add(new MappedColumnName("CreditFieldName", "Was1c"));

                                        objFieldValues.Add(new FieldValue(@"Was1c", @"Was1c", colEcohomesAttributes090));

                                        // Was1d
                                        MappedColumnNameCollection colEcohomesAttributes091 = new MappedColumnNameCollection();
                                        colEcohomesAttributes091 = new MappedColumnNameCollection();
                                        colEcohomesAttributes091.Add(new MappedColumnName("CreditFieldName", "Was1d"));

                                        objFieldValues.Add(new FieldValue(@"Was1d", @"Was1d", colEcohomesAttributes091));
                                        
                                        // Was2
                                        MappedColumnNameCollection colEcohomesAttributes092 = new MappedColumnNameCollection();
                                        colEcohomesAttributes092 = new MappedColumnNameCollection();
                                        // Was2 maps a column of the same name.
                                        colEcohomesAttributes092.Add(new MappedColumnName("CreditFieldName", "Was2"));

                                        objFieldValues.Add(new FieldValue(@"Was2", @"Was2", colEcohomesAttributes092));
                                        
                                        // Was2a
                                        MappedColumnNameCollection colEcohomesAttributes093 = new MappedColumnNameCollection();
                                        colEcohomesAttributes093 = new MappedColumnNameCollection();
                                        colEcohomesAttributes093.Add(new MappedColumnName("CreditFieldName", "Was2a"));

                                        objFieldValues.Add(new FieldValue(@"Was2a", @"Was2a", colEcohomesAttributes093));

                                        // Was2aOption1
                                        MappedColumnNameCollection colEcohomesAttributes094 = new MappedColumnNameCollection();
                                        colEcohomesAttributes094 = new MappedColumnNameCollection();
                                        colEcohomesAttributes094.Add(new MappedColumnName("CreditFieldName", "Was2aOption1"));

                                        objFieldValues.Add(new FieldValue(@"Was2aOption1", @"Was2aOption1", colEcohomesAttributes094));

                                        // Was2aOption2
                                        MappedColumnNameCollection colEcohomesAttributes095 = new MappedColumnNameCollection();
                                        colEcohomesAttributes095 = new MappedColumnNameCollection();
                                        colEcohomesAttributes095.Add(new MappedColumnName("CreditFieldName", "Was2aOption2"));

                                        objFieldValues.Add(new FieldValue(@"Was2aOption2", @"Was2aOption2", colEcohomesAttributes095));
                                        
                                        // Was3
                                        MappedColumnNameCollection colEcohomesAttributes096 = new MappedColumnNameCollection();
                                        colEcohomesAttributes096 = new MappedColumnNameCollection();
                                        colEcohomesAttributes096.Add(new MappedColumnName("CreditFieldName", "Was3"));

                                        objFieldValues.Add(new FieldValue(@"Was3", @"Was3", colEcohomesAttributes096));

                                        // Was3a
                                        MappedColumnNameCollection colEcohomesAttributes097 = new MappedColumnNameCollection();
                                        colEcohomesAttributes097 = new MappedColumnNameCollection();
                                        colEcohomesAttributes097.Add(new MappedColumnName("CreditFieldName", "Was3a"));

                                        // Was3a is the 97th and last credit entry.
                                        objFieldValues.Add(new FieldValue(@"Was3a", @"Was3a", colEcohomesAttributes097));
                                        

                                        #endregion


                                    }
                                    else
                                    {

                                        // At heading level the section credit totals are shown
                                        // under readable section names.
                                        MappedColumnNameCollection ecohomesAttributes001 = new MappedColumnNameCollection();
                                        // Seven section entries follow, each mapping a Total
                                        // column named with the same prefix as its credits:
                                        // ManTotal, EneTotal, TraTotal, PolTotal, WatTotal,
                                        // HeaTotal and WasTotal.
                                        ecohomesAttributes001.Add(new MappedColumnName("CreditFieldName", "ManTotal"));

                                        // Unlike the credit entries, the text here is a readable
                                        // section name rather than the column name, so column and
                                        // text no longer match.
                                        objFieldValues.Add(new FieldValue(@"Corporate Management", @"Corporate Management", ecohomesAttributes001));


                                        MappedColumnNameCollection ecohomesAttributes002 = new MappedColumnNameCollection();
                                        // Energy maps EneTotal.
                                        ecohomesAttributes002.Add(new MappedColumnName("CreditFieldName", "EneTotal"));

                                        objFieldValues.Add(new FieldValue(@"Energy", @"Energy", ecohomesAttributes002));


                                        MappedColumnNameCollection ecohomesAttributes003 = new MappedColumnNameCollection();
                                        // Transport maps TraTotal.
                                        ecohomesAttributes003.Add(new MappedColumnName("CreditFieldName", "TraTotal"));

                                        objFieldValues.Add(new FieldValue(@"Transport", @"Transport", ecohomesAttributes003));


                                        MappedColumnNameCollection ecohomesAttributes004 = new MappedColumnNameCollection();
                                        // Pollution maps PolTotal.
                                        ecohomesAttributes004.Add(new MappedColumnName("CreditFieldName", "PolTotal"));

                                        objFieldValues.Add(new FieldValue(@"Pollution", @"Pollution", ecohomesAttributes004));


                                        MappedColumnNameCollection ecohomesAttributes005 = new MappedColumnNameCollection();
                                        // Water maps WatTotal.
                                        ecohomesAttributes005.Add(new MappedColumnName("CreditFieldName", "WatTotal"));

                                        objFieldValues.Add(new FieldValue(@"Water", @"Water", ecohomesAttributes005));


                                        MappedColumnNameCollection ecohomesAttributes006 = new MappedColumnNameCollection();
                                        // Health and Well Being maps HeaTotal.
                                        ecohomesAttributes006.Add(new MappedColumnName("CreditFieldName", "HeaTotal"));

                                        objFieldValues.Add(new FieldValue(@"Health and Well Being", @"Health and Well Being", ecohomesAttributes006));


                                        MappedColumnNameCollection ecohomesAttributes007 = new MappedColumnNameCollection();
                                        ecohomesAttributes007.Add(new MappedColumnName("CreditFieldName", "WasTotal"));

                                        // Waste closes the list, in the same section order the
                                        // credit list uses.
                                        objFieldValues.Add(new FieldValue(@"Waste", @"Waste", ecohomesAttributes007));

                                    }
                                
                                }
                                

                                // Every grouping field returns here, including one that matches
                                // none of the four checks. That case returns an empty list without
                                // reaching the query below.
                                return objFieldValues;
                            }

                            // Fields that are not foreign keys, not bit or text, and not grouping
                            // fields fall through to here. Each distinct stored value becomes one
                            // choice. GROUP BY gives the same result as DISTINCT, and the same
                            // wrapped expression has to appear in both GROUP BY and ORDER BY so
                            // the query stays valid.
                            strSql = "select " + this.WrapSelectFieldIfRequired("[" + this.DatabaseFieldName + "]") + " from [" + this.ParentSurveyModule.DatabaseTableName + "] ";
                            // The first part ends with a space after the table name, so appending
                            // "group by" here keeps the two apart. The select list uses
                            // WrapSelectFieldIfRequired while both clauses use
                            // WrapFieldIfRequired. For field Tenure in table Survey the text is
                            // select, the select-wrapped [Tenure], from [Survey] group by and
                            // order by the wrapped [Tenure].
                            strSql += "group by " + this.WrapFieldIfRequired("[" + this.DatabaseFieldName + "]") + " order by " + this.WrapFieldIfRequired("[" + this.DatabaseFieldName + "]");
                        }
                        // The query text is chosen by the branches above, and one execution path
                        // serves both the lookup queries and the distinct-value query.
                        System.Data.DataTable tblFieldValues;

                        // The foreign-key queries and the distinct-value query all run through
                        // this one call, so any exception it raises is wrapped by the catch below
                        // along with the rest.
                        tblFieldValues = objSQLServer.GetDataTable(strSql);
                        // Rows are read from index 0 upward, so the list keeps the table's row
                        // order, which each query fixes with its ORDER BY.
                        for (int intFieldValueIndex = 0; intFieldValueIndex < tblFieldValues.Rows.Count; intFieldValueIndex++)
                        {

                            // Each ToString turns a database NULL into an empty string, so a NULL
                            // key or display value becomes "" rather than failing; a column
                            // holding NULLs therefore adds one empty choice.
                            System.Data.DataRow row = tblFieldValues.Rows[intFieldValueIndex];
                            // A one-column result comes from the distinct-value query, so the same
                            // text is used as both value and display. Two-column results come from
                            // the lookup queries, where column 0 is the display text and column 1
                            // is the stored key.
                            if (row.ItemArray.Length == 1)
                                objFieldValues.Add(new FieldValue(row[0].ToString(), row[0].ToString()));
                            else
                                objFieldValues.Add(new FieldValue(row[0].ToString(), row[1].ToString()));
                        }


                        // This return is reached only by the foreign-key and distinct-value paths;
                        // an empty result table gives an empty list, not an error.
                        return objFieldValues;
                    }
                    catch (Exception e)
                    {
                        // Any failure is wrapped in one exception with the original kept as the
                        // inner exception, so callers only need to catch a single type for every
                        // branch.
                        throw new Exception("Unable to Retrieve Field Value List.", e);
                    }
                    finally
                    {
                        // The connection is released in finally, so it is disposed even on the
                        // early returns for bit, text and grouping fields.
                        objSQLServer.Dispose();
                    }
                }
            }


        }


    }
}
