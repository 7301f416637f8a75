/*
 * Turns WHQS and Decent Homes selections into SQL subquery filters on the shared property filter
 * list, looks up survey column names for attributes, and handles several search-form controls.
 * Both SetFilter methods map a type, group, attribute and value choice to a column name and a
 * comparison. They build a WHERE clause on their survey table and add a ConventionalFilter that
 * keeps only the property codes the subquery returns, with a readable display name. The field-name
 * helpers read the column name from a lookup table through server.GetDataRow. The remaining
 * handlers clear the filter, toggle classic search and prepare the attribute comboboxes, and a
 * helper checks that SAP ratings lie between 1 and 100.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Common;

namespace Lifespan{
	/// <summary>
	/// Allows the user to enter search criteria
	/// </summary>
	public partial class FilterSearch : System.Windows.Forms.Form {

		 #region Set Whqs Filter

        /// <summary>
        /// Sets the whqs filter
        /// </summary>
        private void SetFilterWHQS(string strType, string strGroup, string strAttribute, string strValue)
        {
            string strDisplayname = "";

            string whqssubquery = "";
            string attributefield = "";


            // The column tested depends on the type: overall compliance uses Compliant, criteria
            // compliance maps the seven named groups to R1Compliant through R7Compliant, and
            // attribute compliance reads the column from the WHQS cost table; a group not in the
            // list leaves the field empty.
            if (strType == "WHQS Compliance")
            {
                attributefield = "Compliant";
            }
            else if (strType == "Criteria Compliance")
            {
                if (strGroup == "State of Repair") attributefield = "R1Compliant";
                else if (strGroup == "Safety and Security") attributefield = "R2Compliant";
                else if (strGroup == "Heating, Fuel Efficiency and Insulation") attributefield = "R3Compliant";
                else if (strGroup == "Up-to-Date Kitchens and Bathrooms") attributefield = "R4Compliant";
                else if (strGroup == "Management") attributefield = "R5Compliant";
                else if (strGroup == "Location and Environment") attributefield = "R6Compliant";
                else if (strGroup == "Suitability of the Household") attributefield = "R7Compliant";
            }
            else if (strType == "Attribute Compliance")
            {
                attributefield = GetWHQSFieldName(strGroup, strAttribute);
            }
            else throw new Exception("Invalid WHQS Value Selection");

			
            string strCompare = "";
            string whereoperator = "";
            // Compliant maps to =1 and Yes, Not Compliant maps to =0 and No, and any other value
            // maps to Is Null with the label Not Applicable; the leading space in ' Is Null' keeps
            // it apart from the column name.
            if (strValue == "Compliant")
            {
                strCompare = "Yes";
                whereoperator = "=1";
            }
            else if (strValue == "Not Compliant")
            {
                strCompare = "No";
                whereoperator = "=0";
            }
            else
            {
                strCompare = "Not Applicable";
                whereoperator = " Is Null";
            }

            // R3_SAP holds a rating rather than a flag, so compliance becomes a threshold:
            // Compliant gives R3_SAP>=65 and every other choice gives R3_SAP<65.
            if (attributefield == "R3_SAP")
            {
                if (whereoperator == "=1") whereoperator = ">=65";
                else whereoperator = "<65";
            }

            // For Criteria Compliance on State of Repair with Not Compliant, this yields [SURVEYS
            // - WHQS].R1Compliant=0.
            whqssubquery = "[SURVEYS - WHQS]." + attributefield + whereoperator;


            if (strType == "WHQS Compliance")
            {
                strDisplayname = "WHQS : (Dwelling) Compliant = " + strCompare;
            }
            else if (strType == "Criteria Compliance")
            {
                strDisplayname = "WHQS : (" + strGroup + ") Compliant = " + strCompare;
            }
            else if (strType == "Attribute Compliance")
            {
                strDisplayname = "WHQS : (" + strGroup + ") " + strAttribute + " = " + strCompare;
            }
            else throw new Exception("Invalid WHQS Type Selection");

            // The filter keeps only properties whose code appears among the WHQS survey rows
            // matching the clause, and it is appended to the shared CustomFilters list, so earlier
            // entries stay in place.
            Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[PropertyCode] in (select [SURVEYS - WHQS].[PropertyCode] from [SURVEYS - WHQS] WHERE " + whqssubquery + ")", strDisplayname));
        }

        #endregion

		#region Set Decent Homes Filter

        /// <summary>
        /// Sets the decent homes filter
        /// </summary>
        private void SetFilterDH(string strType, string strGroup, string strAttribute, string strValue)
        {
            string strDisplayname = "";

            string decenthomessubquery = "";
            string attributefield = "";

            // Here the attribute type is the string Attribute, not Attribute Compliance as in the
            // WHQS method; criteria groups map to DH1Compliant through DH4Compliant.
            if (strType == "Decent Homes Compliance")
            {
                attributefield = "Compliant";
            }
            else if (strType == "Criteria Compliance")
            {
                if (strGroup == "Fitness Standard") attributefield = "DH1Compliant";
                else if (strGroup == "State of Repair") attributefield = "DH2Compliant";
                else if (strGroup == "Modern Facilities and Services") attributefield = "DH3Compliant";
                else if (strGroup == "Thermal Comfort") attributefield = "DH4Compliant";
            }
            else if (strType =="Attribute")
            {
                attributefield = GetDecentHomesFieldName(strGroup, strAttribute);
            }
            else throw new Exception("Invalid DecentHomes Type Selection");

            
            string strCompare = "";
            string strCompareEx = "";
            // Thermal Comfort attributes are compared against the chosen value as text, so the
            // Yes/No and 1/0 pair is set only for other groups or for criteria compliance; any
            // value other than Compliant counts as No and 0.
            if (strGroup != "Thermal Comfort" || strType == "Criteria Compliance")
            {
                if (strValue == "Compliant")
                {
                    strCompare = "Yes";
                    strCompareEx = "1";
                }
                else
                {
                    strCompare = "No";
                    strCompareEx = "0";
                }
            }

            if (strGroup != "Thermal Comfort" || strType == "Criteria Compliance")
            {
                decenthomessubquery = "[SURVEYS - DECENT HOMES 2]." + attributefield + " = " + strCompareEx;
            }
            else
            {
                // The chosen value passes through SafeSqlLiteral and is then wrapped in single
                // quotes as a text literal, instead of being compared to 1 or 0.
                decenthomessubquery = "[SURVEYS - DECENT HOMES 2]." + attributefield + " = '" + SqlHelpers.SafeSqlLiteral(strValue) + "'";
            }

            if (strType == "Decent Homes Compliance")
            {
                strDisplayname = "Decent Homes Compliant = " + strCompare;
            }
            else if (strType == "Criteria Compliance")
            {
                strDisplayname = "Decent Homes : " + strGroup + " Compliant = " + strCompare;
            }
            else if (strType == "Attribute")
            {
                if (strGroup != "Thermal Comfort")
                {
                    strDisplayname = "Decent Homes : " + strAttribute + " = " + strCompare;
                }
                else
                {
                    // The label shows the quoted value itself, because strCompare is left empty in
                    // this case.
                    strDisplayname = "Decent Homes : " + strAttribute + " = '" + strValue + "'";
                }
            }

            // Works like the WHQS filter, but the subquery selects property codes from the DECENT
            // HOMES 2 survey table.
            Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.PropertyAddress), "[Surveys - Properties].[PropertyCode] in (select [SURVEYS - DECENT HOMES 2].[PropertyCode] from [SURVEYS - DECENT HOMES 2] WHERE " + decenthomessubquery + ")", strDisplayname));
        }

        private string GetDecentHomesFieldName(string strGroup,string strAttribute)
        {
            // Takes the first column of the row that matches both group and attribute in the
            // Decent Homes 2 cost table; both inputs pass through SafeSqlLiteral before being
            // placed inside the quoted literals.
            return server.GetDataRow("select top 1 [AttributeFieldName] from [Decent Homes 2 - Costs] where [Group]='" + SqlHelpers.SafeSqlLiteral(strGroup) + "' AND [Attribute]='" + SqlHelpers.SafeSqlLiteral(strAttribute) + "'")[0].ToString();
        }

        private string GetWHQSFieldName(string strGroup, string strAttribute)
        {
            // Does the same lookup as GetDecentHomesFieldName but against the WHQS cost table; the
            // result can be R3_SAP, which SetFilterWHQS treats as a threshold.
            return server.GetDataRow("select top 1 [AttributeFieldName] from [WHQS - Costs] where [Group]='" + SqlHelpers.SafeSqlLiteral(strGroup) + "' AND [Attribute]='" + SqlHelpers.SafeSqlLiteral(strAttribute) + "'")[0].ToString();
        }

        #endregion

		#region HHSRS Field Name

        private string GetHHSRSFieldName(string strAttribute)
        {
            // Matches on the attribute only and appends Compliant to the stored name, so a stored
            // name N becomes NCompliant.
            return server.GetDataRow("select top 1 [AttributeFieldName] from [HHSRS - Attributes] where [Attribute]='" + Lifespan.Common.SqlHelpers.SafeSqlLiteral(strAttribute) + "'")[0].ToString() + "Compliant";
        }
        #endregion

        private bool IsAssetTypesDefault()
        {
            // True only when all nine include boxes are checked and all seven exclude boxes are
            // unchecked.
            return (IncludeEstate.Checked && IncludeBlock.Checked && IncludeDwelling.Checked && IncludeRoom.Checked && IncludeSurveyed.Checked && IncludeCloned.Checked && IncludePartial.Checked && IncludeAddressOnly.Checked && IncludeEditedCopy.Checked && !ExcludeLeased.Checked && !ExcludeSold.Checked && !ExcludeDemolished.Checked && !ExcludeTransfered.Checked && !ExcludeExpired1.Checked && !ExcludeExpired2.Checked && !ExcludeOther.Checked);
        }

        /// <summary>
        /// Clears the current filter
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void buttonClearFilter_Click(object sender, EventArgs e)
        {
            // Resets the shared filter state first, then disables the button because nothing is
            // left to clear.
            Lifespan.Core.Utilities.PropertyFilter.InitialiseFilters();
            buttonClearFilter.Enabled = false;
			this.eo();
        }

        private void checkBoxClassicSearch_CheckedChanged(object sender, EventArgs e)
        {
            // In classic search mode the clear button is hidden, and the choice is also stored in
            // SystemSettings.
            this.buttonClearFilter.Visible = !this.checkBoxClassicSearch.Checked;
			Lifespan.SystemSettings.ClassicSearch = this.checkBoxClassicSearch.Checked;
            // The button is enabled while any custom filter exists or the asset filter differs
            // from its default.
            this.buttonClearFilter.Enabled = Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Count > 0 || !Lifespan.Core.Utilities.PropertyFilter.CurrentAssetFilter.IsDefaulted;            
        }

        /// <summary>
        /// Validates the user Input for Sap rating
        /// </summary>
        /// <param name="rating"></param>
        /// <returns>
        /// true if input accepted
        /// </returns>
        private bool ValidateSAPInput(string rating)
        {
            Lifespan.Core.Validator Validator = new Lifespan.Core.Validator();

            // Checks the text form first, so the integer conversion below only sees whole-number
            // input.
            if (!Validator.ValidateString(Lifespan.Core.Validator.InputType.PositiveInteger, rating))
            {
                MessageBox.Show("The SAP rating must be a whole number", "Data validation error",
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return false;
            }

            int iSap = Lifespan.Common.ConvertAdapter.ToInt32(rating);

            // The accepted range is 1 to 100 inclusive, so 0 and 101 are rejected while 65 passes.
            if ((iSap < 1) | (iSap > 100)) {
                MessageBox.Show("The SAP rating must be between 1 - 100 only.", "Data validation error",
                                MessageBoxButtons.OK, MessageBoxIcon.Asterisk);

                return false;
            }
            return true;
        }
        #region Filter By Ecohomes Attributes
        
        /// <summary>
        /// removes the tabs on the backing panel and
        /// loads the EcoHomes field names
        /// </summary>
        private void radioAttributeTypeEcohomesXB_Click(object sender, EventArgs e)
        {
            RemoveTabs();
            labelAttributeTypeName.Text = "Ecohomes Field";
            comboAttributeTypeName.Items.Clear();

            comboAttributeTypeName.Items.AddRange(new Lifespan.Business_Objects.EcohomesBusObj().GetFieldNames().ToArray());
            // The field list is pick-only, while the value box allows free text and is cleared so
            // that an earlier value is not reused.
            comboAttributeTypeName.DropDownStyle = ComboBoxStyle.DropDownList;
            comboAttributeTypeName.Enabled = true;

            labelAttributeTypeValue.Text = "Value";
            comboAttributeTypeValue.Enabled = true;

            comboAttributeTypeValue.DropDownStyle = ComboBoxStyle.DropDown;
            comboAttributeTypeValue.Text = "";
        }
        #endregion

        /// <summary>
        /// A callback type that takes no parameters and returns nothing.
        /// </summary>
        public delegate void ReloadSearchResults();

    }
}
