/*
 * Turns the search form's current control state into entries in PropertyFilter.CustomFilters and
 * then reloads the filtered property list. buttonFind_Click reads two independent groups of radio
 * buttons: a lookup group (code, address, date, selection-list filters) and an attribute group
 * (attributes, components, energy ratings, Decent Homes, HHSRS, fire and others). Each group adds
 * at most one filter, so one click can add up to two. It then copies the asset-type check boxes
 * into PropertyFilter.CurrentAssetFilter. SetFilterHHSRS is the helper for the HHSRS case: it maps
 * the chosen type, group and value to a column test on the SURVEYS - HHSRS table.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using static Lifespan.Core.Utilities;
using Lifespan.Business_Objects;
using static Lifespan.Business_Objects.DataDictionary;
using Lifespan.Common;

namespace Lifespan
{
    public partial class FilterSearch : Form
    {
        /// <summary>
        /// Handles the Find button. With classic search on, the filter is reset first and the form
        /// closes at the end. With it off, nothing here resets PropertyFilter, so this click's
        /// filters are added to whatever it already holds. Most branches read
        /// comboSubsetTypesSelector (lookup group) or comboAttributeTypeName and
        /// comboAttributeTypeValue (attribute group). Each branch adds either a structured filter
        /// (conjunction, module, field, operator, value) or a raw SQL predicate with a display
        /// description.
        /// </summary>
        private void buttonFind_Click(object sender, EventArgs e)
        {
            //reset the current filter
            if (checkBoxClassicSearch.Checked) { PropertyFilter.InitialiseFilters(); }
            // Property-address module item shared by nearly every filter below. Other modules are
            // built only in the specialist, Ecohomes and HHSRS paths.
            SurveyModuleItem siProperty = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            //lookup filters
            if (radioLookupDistrict.Checked)
            {
                // For the code-based lookups (district, estate, block, archetype, analysis 1-4),
                // the FieldValue comes from the field item's GetFieldValue applied to the combo
                // text. Town, postcode and name lookups further down instead pass the raw text as
                // both arguments of a new FieldValue.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("DistrictCode"), DataDictionary.EqualTo, siProperty.GetFieldItem("DistrictCode").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupEstate.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("EstateCode"), DataDictionary.EqualTo, siProperty.GetFieldItem("EstateCode").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupBlock.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("BlockCode"), DataDictionary.EqualTo, siProperty.GetFieldItem("BlockCode").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupArchetype.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("ArchetypeCode"), DataDictionary.EqualTo, siProperty.GetFieldItem("ArchetypeCode").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupAnalysis1.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Analysis1Code"), DataDictionary.EqualTo, siProperty.GetFieldItem("Analysis1Code").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupAnalysis2.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Analysis2Code"), DataDictionary.EqualTo, siProperty.GetFieldItem("Analysis2Code").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupAnalysis3.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Analysis3Code"), DataDictionary.EqualTo, siProperty.GetFieldItem("Analysis3Code").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupAnalysis4.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Analysis4Code"), DataDictionary.EqualTo, siProperty.GetFieldItem("Analysis4Code").GetFieldValue(comboSubsetTypesSelector.Text)));
            }
            //alphanumeric filters
            else if (radioLookupUPRN.Checked)
            {
                // A substring match on UPRN. The typed text is escaped with
                // SafeSqlLikeClauseLiteral and wrapped in % on both sides, so typing 123 matches
                // any UPRN containing 123. The description shown to the user uses the unescaped
                // text.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"[Surveys - Properties].[UPRN] like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(comboSubsetTypesSelector.Text.ToString()) + "%'", SystemSettings.UPRNPrompt + @" Contains '" + comboSubsetTypesSelector.Text.ToString() + @"'"));
            }
            else if (radioLookupAddressContains.Checked)
            {
                // Matches against the full address string built by the database function
                // dbo.fnFormatAddress from the five address columns, not against any single
                // column.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) like '%" + SqlHelpers.SafeSqlLikeClauseLiteral(comboSubsetTypesSelector.Text.ToString()) + "%'", SystemSettings.PropertyAddressPrompt + @" Contains '" + comboSubsetTypesSelector.Text.ToString() + @"'"));
            }
            //property filters
            else if (radioLookupStreet.Checked)
            {
                // An exact match on the street name that dbo.fnGetStreetName extracts from
                // Address1, using the plain literal escape because this is an equality test, not
                // LIKE.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"dbo.fnGetStreetName([Surveys - Properties].[Address1])='" + SqlHelpers.SafeSqlLiteral(comboSubsetTypesSelector.Text.ToString()) + "'", @"Street Equal To '" + comboSubsetTypesSelector.Text.ToString() + @"'"));
            }
            else if (radioLookupTown.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Town"), DataDictionary.EqualTo, new FieldValue(comboSubsetTypesSelector.Text, comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupPostCode.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Postcode"), DataDictionary.EqualTo, new FieldValue(comboSubsetTypesSelector.Text, comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupSurveyDate.Checked && SurveyDateRange != null)
            {
                // SurveyDateRange.SQLValue is appended straight after the column name, so it must
                // carry its own comparison operator. When the date radio is checked but
                // SurveyDateRange is null, the condition on the else-if fails, no later lookup
                // branch is checked, and no lookup filter is added.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"[Surveys - Properties].[SurveyDate]" + SurveyDateRange.SQLValue, @"SurveyDate " + SurveyDateRange.ToString()));
            }
            else if (radioLookupConsultantName.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("ConsultantName"), DataDictionary.EqualTo, new FieldValue(comboSubsetTypesSelector.Text, comboSubsetTypesSelector.Text)));
            }
            else if (radioLookupSurveyorName.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("SurveyorName"), DataDictionary.EqualTo, new FieldValue(comboSubsetTypesSelector.Text, comboSubsetTypesSelector.Text)));
            }
            else if (radioSubsetSelected.Checked)
            {
                // Limits results to property codes in the selected-properties list stored for the
                // current SQL username. The Unselected branch below is the same subquery with NOT
                // IN.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, " [Surveys - Properties].[PropertyCode] IN (select [Property Details - Selected Properties - List].PropertyCode FROM [Property Details - Selected Properties - List] WHERE [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ", "Selected Properties"));
            }
            else if (radioSubSetunselected.Checked)
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, " [Surveys - Properties].[PropertyCode] NOT IN (select [Property Details - Selected Properties - List].PropertyCode FROM [Property Details - Selected Properties - List] WHERE [Property Details - Selected Properties - List].UserName = '" + SqlHelpers.SafeSqlLiteral(SystemSettings.SQLUsername) + "') ", "Unselected Properties"));
            }
            // Second, independent chain: it runs whether or not a lookup filter was added above.
            if (radioAttributeTypePropertyAttribute.Checked) //attribute search
            {
                // If the value combo has items, the value is matched exactly. If the value list is
                // empty, the branch below uses LIKE '%value%' instead, so free-typed text is
                // treated as "contains".
                if (comboAttributeTypeValue.Items.Count > 0)
                {
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"[Surveys - Properties].[PropertyCode] in (select [Surveys - Property Attributes].[PropertyCode] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[Attribute] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "'  and [Surveys - Property Attributes].[Value] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "')", @"[Attribute]  Equal To '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "' and [Value] Equal To '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "'"));
                }
                else
                {
                    PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, @"[Surveys - Properties].[PropertyCode] in (select [Surveys - Property Attributes].[PropertyCode] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[Attribute] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "'  and [Surveys - Property Attributes].[Value] like '%" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "%')", @"[Attribute] Equal To '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "' and [Value] Contains '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "'"));
                }
            }
            else if (radioAttributeTypeComponentName.Checked) //component search
            {
                // Finds properties that have a maintenance header row whose rates item code
                // belongs to a rates item with the chosen Item name.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [Surveys - Maintenance - Header].[PropertyCode] from [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].[RatesItemCode] in (SELECT [LOOKUP - RATES ITEMS].[RatesItemCode] FROM [LOOKUP - RATES ITEMS] WHERE [LOOKUP - RATES ITEMS].[Item]='" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "'))", "Component Equal To '" + comboAttributeTypeName.Text + "'"));
            }
            else if (radioAttributeTypeCurrentMaterials.Checked) //attribute current material search
            {
                // Matches properties whose current rates header, joined to its rates item, has the
                // chosen item name and material. The replacement-material branch differs only in
                // using RatesHeaderCodeReplacement.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].[RatesHeaderCodeCurrent] in ( SELECT [Lookup - Rates Header].[RatesHeaderCode] FROM [Lookup - Rates Header] INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode] WHERE [Lookup - Rates Items].[Item] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "' AND [Lookup - Rates Header].[Material] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "' ))", "" + "Component Equal To '" + comboAttributeTypeName.Text + "' and CurrentMaterial Equal To '" + comboAttributeTypeValue.Text + "'"));
            }
            else if (radioAttributeTypeReplacementMaterials.Checked) //attribute replacement material search
            {
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].[RatesHeaderCodeReplacement] in ( SELECT [Lookup - Rates Header].[RatesHeaderCode] FROM [Lookup - Rates Header] INNER JOIN [Lookup - Rates Items] ON [Lookup - Rates Header].[RatesItemCode] = [Lookup - Rates Items].[RatesItemCode] WHERE [Lookup - Rates Items].[Item] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeName.Text) + "' AND [Lookup - Rates Header].[Material] = '" + SqlHelpers.SafeSqlLiteral(comboAttributeTypeValue.Text) + "' ))", "" + "Component Equal To '" + comboAttributeTypeName.Text + "' and ReplacementMaterial Equal To '" + comboAttributeTypeValue.Text + "'"));
            }
            else if (radioSAPRatingGreater.Checked) //SAP rating greater than
            {
                // If ValidateSAPInput rejects the text, the handler returns before the asset
                // settings, the list reload and the classic-search close. Any lookup filter
                // already added in this click stays in CustomFilters. The validated text is then
                // placed in the SQL as a bare number, without quotes.
                if (!ValidateSAPInput(comboAttributeTypeName.Text)) { return; } //validate rating input
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [Current_SAPrating] > " + comboAttributeTypeName.Text + ")", "SAP Rating Greater Than " + comboAttributeTypeName.Text));
            }
            else if (radioSAPRatingLess.Checked) //SAP rating less than
            {
                if (!ValidateSAPInput(comboAttributeTypeName.Text)) { return; } //validate rating input
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [Current_SAPrating] < " + comboAttributeTypeName.Text + ")", "SAP Rating Less Than " + comboAttributeTypeName.Text));
            }
            else if (radioEIRatingGreater.Checked) //EI rating greater than
            {
                // The EI rating branches reuse the SAP validator and the same energy-survey table,
                // comparing Current_EIrating instead.
                if (!ValidateSAPInput(comboAttributeTypeName.Text)) { return; } //validate rating input
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [Current_EIrating] > " + comboAttributeTypeName.Text + ")", "EI Rating Greater Than " + comboAttributeTypeName.Text));
            }
            else if (radioEIRatingLess.Checked) //EI rating less than
            {
                if (!ValidateSAPInput(comboAttributeTypeName.Text)) { return; } //validate rating input
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] where [Current_EIrating] < " + comboAttributeTypeName.Text + ")", "EI Rating Less Than " + comboAttributeTypeName.Text));
            }
            else if (radioAttributeTypeSpecialistSurvey.Checked) //Specialist survey search
            {
                // Specialist filters are built against the SpecialistSurveys module, not the
                // property module, with an equality test on its Specialist field.
                SurveyModuleItem siSpecialist = new SurveyModuleItem(LifespanDataSets.SpecialistSurveys);
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siSpecialist, siSpecialist.GetFieldItem("Specialist"), DataDictionary.EqualTo, new FieldValue(comboAttributeTypeName.Text, comboAttributeTypeName.Text)));
            }
            else if (radioAttributeTypeSurveyorName.Checked) //Surveyor name search
            {
                SurveyModuleItem siSpecialist = new SurveyModuleItem(LifespanDataSets.SpecialistSurveys);
                // This branch filters the property module's Comments field with
                // DataDictionary.Containing on the typed name.
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siProperty, siProperty.GetFieldItem("Comments"), DataDictionary.Containing, new FieldValue(comboAttributeTypeName.Text, comboAttributeTypeName.Text)));
            }
            else if (radioAttributeTypeDecentHomes.Checked) //Decent homes search
            {
                // Chooses the Decent Homes builder by the configured version: DH2 uses the DH
                // controls and WHQS uses the WHQS controls. Any other version adds no filter.
                if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.DH2)
                {
                    SetFilterDH(DHType.Text, DHGroup.Text, DHAttribute.Text, DHValue.Text);
                }
                else if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
                {
                    SetFilterWHQS(WHQSType.Text, WHQSGroup.Text, WHQSAttribute.Text, WHQSValue.Text);
                }
            }
            else if (radioAttributeTypeHHSRS.Checked) //HHSRS search
            {
                // Passes the four HHSRS combo texts to SetFilterHHSRS, which adds the filter
                // itself. If the type is not one it knows, it throws.
                SetFilterHHSRS(HHSRStype.Text, HHSRSgroup.Text, HHSRSattribute.Text, HHSRSvalue.Text);
            }
            else if (radioSAPCloneType.Checked) //SAP clone type search
            {
                int intIndex = 0;
                // Clone types are stored as a number: "Unknown" maps to 0, and any other choice
                // maps to its list position plus one. For example, the third item (SelectedIndex
                // 2) gives CloneType = '3'.
                if (comboAttributeTypeName.Text != "Unknown") { intIndex = comboAttributeTypeName.SelectedIndex + 1; }
                PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [CloneType] = '" + intIndex + "')", "CloneType Equal To " + comboAttributeTypeName.Text));
            }
            else if (radioAttributeTypeEcohomesXB.Checked) //Attribute ecohomes search
            {
                FormToolsDataTracking.FieldItem fieldItem = (FormToolsDataTracking.FieldItem)comboAttributeTypeName.SelectedItem;
                SurveyModuleItem siEcohomes = new SurveyModuleItem(LifespanDataSets.Ecohomes);
                // The selected item supplies the database field name within the Ecohomes module.
                // When nothing is selected, no filter is added.
                if (fieldItem != null) { PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, siEcohomes, siEcohomes.GetFieldItem(fieldItem.DatabaseFieldName), DataDictionary.EqualTo, new FieldValue(comboAttributeTypeValue.Text, comboAttributeTypeValue.Text))); }
            }
            else if (radioAttributeTypeFire.Checked) //Fire Assessment search
            {
                // Tab 0 holds the assessment-level criteria; any other tab is treated as the
                // summary page.
                if (tabPageFirePages.SelectedIndex == 0)
                {
                    if (comboBoxFireAssessmentType.Text == "FloorNumber" || comboBoxFireAssessmentType.Text == "RoomLocation" || comboBoxFireAssessmentType.Text == "SurveyorName" || comboBoxFireAssessmentType.Text == "AssessmentDate")
                    {
                        // The combo text is used as a bracketed column name. The if above limits
                        // it to four specific names, and only the value is escaped.
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Assessments] where [" + comboBoxFireAssessmentType.Text + "] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentValue.Text) + "')", comboBoxFireAssessmentType.Text + " = '" + comboBoxFireAssessmentValue.Text + "'"));
                    }
                    else if (comboBoxFireAssessmentType.Text == "Type")
                    {
                        // "Type" is stored as a code, so the text is resolved through Lookup -
                        // Fire - Types to AssessmentTypeCode values.
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].[AssessmentTypeCode] in (select [Lookup - Fire - Types].[AssessmentTypeCode] from [Lookup - Fire - Types] where [Lookup - Fire - Types].[Type] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentValue.Text) + "'))", comboBoxFireAssessmentType.Text + " = '" + comboBoxFireAssessmentValue.Text + "'"));
                    }
                    else if (comboBoxFireAssessmentType.Text == "Source Of Ignition" || comboBoxFireAssessmentType.Text == "Source Of Fuel" || comboBoxFireAssessmentType.Text == "Source Of Oxygen")
                    {
                        // Source-of-ignition, fuel and oxygen criteria search fire hazards, while
                        // the else branch searches risk protectors through the same description
                        // lookup. Criteria1 is the description, and Criteria2 names a column of
                        // Lookup - Fire Descriptions; closing brackets are doubled so the name
                        // stays inside its bracketed identifier.
                        string strSQL = "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].[FireAssessmentCode] in (select [Surveys - Fire - Hazards].[FireAssessmentCode] from [Surveys - Fire - Hazards] where [Surveys - Fire - Hazards].[FireDescriptionCode] in (select [Lookup - Fire Descriptions].[FireDescriptionCode] from  [Lookup - Fire Descriptions] where [Description] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentCriteria1.Text) + "' and [" + comboBoxFireAssessmentCriteria2.Text.Replace("]", "]]") + "] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentValue.Text) + "')))";
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, strSQL, comboBoxFireAssessmentType.Text + " Equal To '" + comboBoxFireAssessmentCriteria1.Text + "' and " + comboBoxFireAssessmentCriteria2.Text + " Equal To " + comboBoxFireAssessmentValue.Text));
                    }
                    else
                    {
                        string strSQL = "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].[FireAssessmentCode] in (select [Surveys - Fire - Risk Protectors].[FireAssessmentCode] from [Surveys - Fire - Risk Protectors] where [Surveys - Fire - Risk Protectors].[FireDescriptionCode] in (select [Lookup - Fire Descriptions].[FireDescriptionCode] from  [Lookup - Fire Descriptions] where [Description] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentCriteria1.Text) + "' and [" + comboBoxFireAssessmentCriteria2.Text.Replace("]", "]]") + "] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentValue.Text) + "')))";
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, strSQL, comboBoxFireAssessmentType.Text + " Equal To '" + comboBoxFireAssessmentCriteria1.Text + "' and " + comboBoxFireAssessmentCriteria2.Text + " Equal To " + comboBoxFireAssessmentValue.Text));
                    }
                }
                else
                {
                    // The four Has* summary fields are compared for equality with the value combo.
                    // Any other summary field is searched as text containing the free-text box
                    // contents.
                    if (comboBoxFireSummaryType.Text == "HasTenants" || comboBoxFireSummaryType.Text == "HasVacantAreas" || comboBoxFireSummaryType.Text == "HasTenantAssessment" || comboBoxFireSummaryType.Text == "HasLandlordAssessment")
                    {
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Summary] where [" + comboBoxFireSummaryType.Text + "] = '" + SqlHelpers.SafeSqlLiteral(comboBoxFireSummaryValue.Text) + "')", comboBoxFireSummaryType.Text + " Equal To '" + comboBoxFireSummaryValue.Text + "'"));
                    }
                    else
                    {
                        // The column name comes from the combo with ] doubled for the bracketed
                        // identifier. The search text goes through the LIKE escaper and is wrapped
                        // in % so it matches anywhere in the field.
                        PropertyFilter.CustomFilters.Add(new ConventionalFilter(siProperty, "[Surveys - Properties].[PropertyCode] in (select [PropertyCode] from [Surveys - Fire - Summary] where [" + comboBoxFireSummaryType.Text.Replace("]", "]]") + "] LIKE '%" + SqlHelpers.SafeSqlLikeClauseLiteral(textBoxFireSummaryFieldContains.Text) + "%')", comboBoxFireSummaryType.Text + " Contains '" + textBoxFireSummaryFieldContains.Text + "'"));
                    }
                }
            }
            //asset filter settings
            PropertyFilter.CurrentAssetFilter.IncludeEstate = IncludeEstate.Checked;
            // The asset-filter flags are copied from their check boxes on every click, whichever
            // radio buttons were chosen. Note that IncludeNonDwelling is taken from the
            // IncludeRoom box.
            PropertyFilter.CurrentAssetFilter.IncludeBlock = IncludeBlock.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeDwelling = IncludeDwelling.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeNonDwelling = IncludeRoom.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeSurveyed = IncludeSurveyed.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeCloned = IncludeCloned.Checked;
            PropertyFilter.CurrentAssetFilter.IncludePartialCloned = IncludePartial.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeAddressOnly = IncludeAddressOnly.Checked;
            PropertyFilter.CurrentAssetFilter.IncludeEditedCopy = IncludeEditedCopy.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeLeased = ExcludeLeased.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeSold = ExcludeSold.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeDemolished = ExcludeDemolished.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeTransfered = ExcludeTransfered.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeExpired1 = ExcludeExpired1.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeExpired2 = ExcludeExpired2.Checked;
            PropertyFilter.CurrentAssetFilter.ExcludeOther = ExcludeOther.Checked;
            // Clear stays enabled while any custom filter exists or the asset filter differs from
            // its defaults. It is set before the reload so the button matches the filter the list
            // is built from.
            buttonClearFilter.Enabled = PropertyFilter.CustomFilters.Count > 0 || !PropertyFilter.CurrentAssetFilter.IsDefaulted;
            LoadFilteredDataList();
            // In classic mode the form closes after one search. Otherwise it stays open so further
            // criteria can be added on top.
            if (checkBoxClassicSearch.Checked) { this.Close(); }
        }

        /// <summary>
        /// Builds one HHSRS filter: the type and group choose a column of SURVEYS - HHSRS, the
        /// value chooses =1 or =0, and the result becomes a PropertyCode IN subquery with a
        /// readable description. For example, Criteria Compliance with Psychological Requirements
        /// and Compliant yields [SURVEYS - HHSRS].R2Compliant=1 and "HHSRS : (Psychological
        /// Requirements) Compliant = Yes".
        /// </summary>
        private void SetFilterHHSRS(string strType, string strGroup, string strAttribute, string strValue)
        {
            string strSearch = "";
            string strHHSRS = "";
            if (strType == "HHSRS Compliance")
            {
                // The overall dwelling result lives in the Compliant column, and the group and
                // attribute are ignored.
                strHHSRS = "Compliant";
            }
            else if (strType == "Criteria Compliance")
            {
                // The first two group names are compared case-sensitively. The infection and
                // accident groups are compared ignoring case.
                if (strGroup == "Physiological Requirements")
                {
                    strHHSRS = "R1Compliant";
                }
                else if (strGroup == "Psychological Requirements")
                {
                    strHHSRS = "R2Compliant";
                }
                else if (string.Equals(strGroup, "Protection against Infection", StringComparison.OrdinalIgnoreCase))
                {
                    strHHSRS = "R3Compliant";
                }
                else if (string.Equals(strGroup, "Protection against Accidents", StringComparison.OrdinalIgnoreCase))
                {
                    strHHSRS = "R4Compliant";
                }
                // A criteria group that matches none of the four names leaves the column empty, so
                // the method returns without adding a filter.
                if (strHHSRS == "") { return; }
            }
            else if (strType == "Attribute Compliance")
            {
                // The column name comes from GetHHSRSFieldName on the attribute text and is used
                // as returned.
                strHHSRS = GetHHSRSFieldName(strAttribute);
            }
            else
            {
                // Any type other than the three handled ones throws. buttonFind_Click does not
                // catch this, so the exception leaves the click handler before the asset settings
                // and the reload.
                throw new Exception("Invalid HHSRS Type Selection");
            }

            string strBoolean = "";
            string strBoolT = "";
            // Only the exact text "Compliant" means true (=1, shown as Yes). Anything else,
            // including empty text, gives =0, shown as No.
            if (strValue == "Compliant")
            {
                strBoolean = "Yes";
                strBoolT = "=1";
            }
            else
            {
                strBoolean = "No";
                strBoolT = "=0";
            }
            // The column is appended without brackets, so it must be a plain identifier such as
            // R1Compliant.
            string strEquate = @"[SURVEYS - HHSRS]." + strHHSRS + strBoolT;

            // Each type has its own description format: dwelling level, group level, or group plus
            // attribute.
            if (strType == "HHSRS Compliance") { strSearch = "HHSRS : (Dwelling) Compliant = " + strBoolean; }
            else if (strType == "Criteria Compliance") { strSearch = "HHSRS : (" + strGroup + ") Compliant = " + strBoolean; }
            else if (strType == "Attribute Compliance") { strSearch = "HHSRS : (" + strGroup + ") " + strAttribute + " = " + strBoolean; }

            // A fresh property-address module item is built here because this helper does not see
            // the siProperty local of the click handler.
            PropertyFilter.CustomFilters.Add(new ConventionalFilter(new SurveyModuleItem(LifespanDataSets.PropertyAddress),
                @"[Surveys - Properties].[PropertyCode] in (select [SURVEYS - HHSRS].[PropertyCode] from [SURVEYS - HHSRS] WHERE " + strEquate + ")",
                strSearch));
        }
    }
}
