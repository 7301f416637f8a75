/*
 * Drives the cascading filter dropdowns on the search form for HHSRS, WHQS, fire assessment and
 * fire summary filters. Choosing a type in one combo rebuilds its dependent combos and enables or
 * disables them. Group lists come from lookup tables when the type is chosen, and attribute or
 * value lists load only when a group or criterion is then selected, so the type handlers must run
 * before the group handlers. All of them share the form's controls and its server field, and the
 * values they leave in the controls are later passed to SetFilterWHQS and SetFilterDH.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;


namespace Lifespan
{
    public partial class FilterSearch : Form
    {
        /// <summary>
        /// Dwelling-level compliance needs neither a group nor an attribute, criteria compliance
        /// needs only a group, and attribute compliance needs both. Any other type text leaves the
        /// controls as they were.
        /// </summary>
        private void comboHHSRSCategory_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (HHSRStype.Text == "HHSRS Compliance")
            {
                // The style becomes DropDown before Text is assigned because a DropDownList combo
                // will not show text that matches none of its items, so "Not Applicable" would not
                // appear.
                HHSRSgroup.DropDownStyle = ComboBoxStyle.DropDown;
                HHSRSgroup.Text = "Not Applicable";
                HHSRSgroup.Enabled = false;

                HHSRSattribute.DropDownStyle = ComboBoxStyle.DropDown;
                HHSRSattribute.Text = "Not Applicable";
                HHSRSattribute.Enabled = false;
            }
            else if (HHSRStype.Text == "Criteria Compliance")
            {

                // MenuOrder1 is selected only so the DISTINCT rows can be ordered by it, so a
                // group stored with two different MenuOrder1 values is listed twice.
                System.Data.DataTable dataTable = server.GetDataTable("SELECT DISTINCT Group1, MenuOrder1 FROM [HHSRS - ATTRIBUTES] ORDER BY MenuOrder1");

                // Clearing first stops repeated type selections from adding the groups again.
                HHSRSgroup.Items.Clear();
                for (int j = 0; j < dataTable.Rows.Count; j++)
                {
                    System.Data.DataRow dr = dataTable.Rows[j];

                    HHSRSgroup.Items.Add(dr["Group1"].ToString());
                }

                // The group style is not set here, so it keeps whatever an earlier branch left,
                // such as DropDown after "HHSRS Compliance".
                HHSRSgroup.Enabled = true;

                HHSRSattribute.DropDownStyle = ComboBoxStyle.DropDown;
                HHSRSattribute.Text = "Not Applicable";
                HHSRSattribute.Enabled = false;
            }
            else if (HHSRStype.Text == "Attribute Compliance")
            {


                System.Data.DataTable dataTable = server.GetDataTable("SELECT DISTINCT Group1, MenuOrder1 FROM [HHSRS - ATTRIBUTES] ORDER BY MenuOrder1");

                HHSRSgroup.Items.Clear();
                for (int j = 0; j < dataTable.Rows.Count; j++)
                {
                    System.Data.DataRow dr = dataTable.Rows[j];

                    HHSRSgroup.Items.Add(dr["Group1"].ToString());
                }

                HHSRSgroup.Enabled = true;
                // DropDownList limits the group to the loaded names, which
                // HHSRSgroup_SelectedIndexChanged then uses to look up attributes.
                HHSRSgroup.DropDownStyle = ComboBoxStyle.DropDownList;

                // The attribute list stays empty until a group is picked and
                // HHSRSgroup_SelectedIndexChanged fills it.
                HHSRSattribute.Items.Clear();
                HHSRSattribute.Enabled = true;
                HHSRSattribute.DropDownStyle = ComboBoxStyle.DropDownList;
            }
        }

        /// <summary>
        /// Lists the attributes of the chosen group in MenuOrder3 order; the group text is passed
        /// through SafeSqlLiteral before it is placed inside the quoted literal.
        /// </summary>
        private void HHSRSgroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            System.Data.DataTable dataTable = server.GetDataTable("SELECT [Attribute] FROM [HHSRS - ATTRIBUTES] WHERE [Group1] = '" + SqlHelpers.SafeSqlLiteral(HHSRSgroup.Text) + "' ORDER BY [MenuOrder3]");

            HHSRSattribute.Items.Clear();
            for (int j = 0; j < dataTable.Rows.Count; j++)
            {
                System.Data.DataRow dr = dataTable.Rows[j];

                HHSRSattribute.Items.Add(dr["Attribute"].ToString());
            }
        }

        /// <summary>
        /// Works like the HHSRS type handler but also rebuilds the value combo: dwelling and
        /// criteria levels offer Compliant and Not Compliant, and the attribute level adds Not
        /// Applicable, which SetFilterWHQS turns into an Is Null test.
        /// </summary>
        private void WHQSType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (WHQSType.Text == "WHQS Compliance")
            {
                WHQSGroup.DropDownStyle = ComboBoxStyle.DropDown;
                WHQSGroup.Text = "Not Applicable";
                WHQSGroup.Enabled = false;

                WHQSAttribute.DropDownStyle = ComboBoxStyle.DropDown;
                WHQSAttribute.Text = "Not Applicable";
                WHQSAttribute.Enabled = false;

                // The value list is rebuilt each time, so the extra "Not Applicable" from the
                // attribute level does not carry over.
                WHQSValue.Items.Clear();
                WHQSValue.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSValue.Items.AddRange(new object[] { "Compliant", "Not Compliant" });
            }
            else if (WHQSType.Text == "Criteria Compliance")
            {

                WHQSGroup.Items.Clear();

                // Groups come from [WHQS - COSTS], the same table GetWHQSFieldName later reads to
                // map a group and attribute to a survey column.
                System.Data.DataTable dataTable = server.GetDataTable("SELECT DISTINCT [Group], MenuOrder1 FROM [WHQS - COSTS] ORDER BY MenuOrder1");
                for (int j = 0; j < dataTable.Rows.Count; j++)
                {
                    System.Data.DataRow dr = dataTable.Rows[j];

                    WHQSGroup.Items.Add(dr["Group"].ToString());
                }

                WHQSGroup.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSGroup.Enabled = true;

                WHQSAttribute.DropDownStyle = ComboBoxStyle.DropDown;
                WHQSAttribute.Text = "Not Applicable";
                WHQSAttribute.Enabled = false;

                WHQSValue.Items.Clear();
                WHQSValue.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSValue.Items.AddRange(new object[] { "Compliant", "Not Compliant" });

            }
            else if (WHQSType.Text == "Attribute Compliance")
            {

                WHQSGroup.Items.Clear();
                System.Data.DataTable dataTable = server.GetDataTable("SELECT DISTINCT [Group], MenuOrder1 FROM [WHQS - COSTS] ORDER BY MenuOrder1");
                for (int j = 0; j < dataTable.Rows.Count; j++)
                {
                    System.Data.DataRow dr = dataTable.Rows[j];

                    WHQSGroup.Items.Add(dr["Group"].ToString());
                }

                WHQSGroup.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSGroup.Enabled = true;

                WHQSAttribute.Items.Clear();
                WHQSGroup.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSAttribute.Enabled = true;
                // Emptying the text stops a leftover "Not Applicable" from an earlier branch being
                // read as a chosen attribute.
                WHQSAttribute.Text = "";

                WHQSValue.Items.Clear();
                WHQSValue.DropDownStyle = ComboBoxStyle.DropDownList;
                WHQSValue.Items.AddRange(new object[] { "Compliant", "Not Compliant", "Not Applicable" });
            }
        }

        /// <summary>
        /// Only the Attribute column is read; Group and MenuOrder2 are selected so the DISTINCT
        /// rows can be ordered by MenuOrder2.
        /// </summary>
        private void WHQSGroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            WHQSAttribute.Items.Clear();

            System.Data.DataTable dataTable = server.GetDataTable("SELECT DISTINCT [Attribute], [Group], [MenuOrder2] FROM [WHQS - COSTS] WHERE [Group] = '" + SqlHelpers.SafeSqlLiteral(WHQSGroup.Text) + "' ORDER BY [MenuOrder2]");
            for (int j = 0; j < dataTable.Rows.Count; j++)
            {
                System.Data.DataRow dr = dataTable.Rows[j];

                WHQSAttribute.Items.Add(dr["Attribute"].ToString());
            }

            // The style is set after filling, so the user must pick one of the loaded attributes.
            WHQSAttribute.DropDownStyle = ComboBoxStyle.DropDownList;

        }

        /// <summary>
        /// Assessment-level fields disable both criteria and fill criteria 2 with the column's
        /// distinct values, and "Type" fills criteria 2 with fire types. Every other choice is a
        /// hazard source or a risk protector: criteria 1 gets descriptions, and criteria 2 gets
        /// column names that comboBoxFireAssessmentCriteria2_SelectedIndexChanged uses to fill the
        /// value combo.
        /// </summary>
        private void comboBoxFireAssessmentType_SelectedIndexChanged(object sender, EventArgs e)
        {
            System.Data.DataTable iDataTable = new System.Data.DataTable();
            //Set both combo criteria back to blank
            comboBoxFireAssessmentValue.Items.Clear();
            comboBoxFireAssessmentCriteria1.Items.Clear();
            comboBoxFireAssessmentCriteria2.Items.Clear();

            if (comboBoxFireAssessmentType.Text == "FloorNumber" || comboBoxFireAssessmentType.Text == "RoomLocation" || comboBoxFireAssessmentType.Text == "SurveyorName" || comboBoxFireAssessmentType.Text == "AssessmentDate")
            {
                // The chosen text is used as a bracketed column name and can only be one of the
                // four names just tested.
                iDataTable = server.GetDataTable("SELECT distinct [" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentType.Text) + "] from [Surveys - Fire - Assessments]");

                //Buggers around with Criteria 1
                comboBoxFireAssessmentCriteria1.Enabled = false;
                comboBoxFireAssessmentCriteria1.Text = "Non Applicable";
                comboBoxFireAssessmentCriteria1.DropDownStyle = ComboBoxStyle.DropDownList;

                comboBoxFireAssessmentCriteria2.Enabled = false;
                comboBoxFireAssessmentCriteria2.Text = "Non Applicable";
                comboBoxFireAssessmentCriteria2.DropDownStyle = ComboBoxStyle.DropDownList;

                //Put some stuff in Criteria 2
                for (int i = 0; i < iDataTable.Rows.Count; i++)
                {
                    comboBoxFireAssessmentCriteria2.Items.Add(iDataTable.Rows[i][0].ToString());
                }
            }
            else if (comboBoxFireAssessmentType.Text == "Type")
            {
                // This branch changes neither the Enabled state nor the Text of either criteria
                // combo, so both keep what the previous selection left.
                iDataTable = server.GetDataTable("SELECT distinct [Type] from [Lookup - Fire - Types]");

                for (int i = 0; i < iDataTable.Rows.Count; i++)
                {
                    comboBoxFireAssessmentCriteria2.Items.Add(iDataTable.Rows[i][0].ToString());
                }
            }
            else
            {
                //Set comboBoxFireAssessmentCriteria1 to text and make it active
                comboBoxFireAssessmentCriteria1.Text = "";
                comboBoxFireAssessmentCriteria1.Enabled = true;

                //Switch comboBoxFireAssessmentCriteria2 to text and make it active
                comboBoxFireAssessmentCriteria2.Text = "";
                comboBoxFireAssessmentCriteria2.Enabled = true;

                // The three source types read hazard descriptions, and any other type text, listed
                // or not, is treated as a risk protector.
                if (comboBoxFireAssessmentType.Text == "Source Of Ignition" || comboBoxFireAssessmentType.Text == "Source Of Fuel" || comboBoxFireAssessmentType.Text == "Source Of Oxygen")
                {

                    // Descriptions are matched on DescriptionGroup equal to the type text, so
                    // choosing "Source Of Fuel" lists the rows whose DescriptionGroup is "Source
                    // Of Fuel".
                    System.Data.DataTable iHazardDataTable = getHazardData(comboBoxFireAssessmentType.Text);
                    for (int i = 0; i < iHazardDataTable.Rows.Count; i++)
                    {
                        comboBoxFireAssessmentCriteria1.Items.Add(iHazardDataTable.Rows[i][0].ToString());
                    }
                    if (comboBoxFireAssessmentType.Text == "Source Of Ignition")
                    {
                        // Only ignition sources offer IsPATTested, while all three source types
                        // offer IsPresent. These are column names that the criteria 2 handler
                        // reads from [Surveys - Fire - Hazards].
                        comboBoxFireAssessmentCriteria2.Items.Add("IsPATTested");
                    }
                    comboBoxFireAssessmentCriteria2.Items.Add("IsPresent");
                }
                else
                {
                    // The protector descriptions come from a fixed query, and the five names added
                    // below are columns that the criteria 2 handler reads from [Surveys - Fire -
                    // Risk Protectors].
                    System.Data.DataTable iProtecterTable = getProtectorData();
                    for (int i = 0; i < iProtecterTable.Rows.Count; i++)
                    {
                        comboBoxFireAssessmentCriteria1.Items.Add(iProtecterTable.Rows[i][0].ToString());
                    }


                    //Add Values to combo box2
                    comboBoxFireAssessmentCriteria2.Items.Add("Compliant");
                    comboBoxFireAssessmentCriteria2.Items.Add("isNotApplicable");
                    comboBoxFireAssessmentCriteria2.Items.Add("Quantity");
                    comboBoxFireAssessmentCriteria2.Items.Add("Priority");
                    comboBoxFireAssessmentCriteria2.Items.Add("Cost");

                }

            }

        }


        private void comboBoxFireAssessmentCriteria1_SelectedIndexChanged(object sender, EventArgs e)
        {

        }
        /// <summary>
        /// Fills the value combo with the distinct values of the column named by criteria 2, taken
        /// from the hazards table for the three source types and from the risk protectors table
        /// otherwise.
        /// </summary>
        private void comboBoxFireAssessmentCriteria2_SelectedIndexChanged(object sender, EventArgs e)
        {


            // This empty table is always replaced by one of the two queries below.
            System.Data.DataTable iDataTable = new System.Data.DataTable();

            if (comboBoxFireAssessmentType.Text == "Source Of Ignition" || comboBoxFireAssessmentType.Text == "Source Of Fuel" || comboBoxFireAssessmentType.Text == "Source Of Oxygen")
            {
                iDataTable = server.GetDataTable("SELECT distinct [" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentCriteria2.Text) + "] from [Surveys - Fire - Hazards]");
            }
            else
            {
                iDataTable = server.GetDataTable("SELECT distinct [" + SqlHelpers.SafeSqlLiteral(comboBoxFireAssessmentCriteria2.Text) + "] from [Surveys - Fire - Risk Protectors]");
            }

            // Clearing first keeps values from a previously chosen column out of the list.
            comboBoxFireAssessmentValue.Items.Clear();

            for (int i = 0; i < iDataTable.Rows.Count; i++)
            {
                comboBoxFireAssessmentValue.Items.Add(iDataTable.Rows[i][0].ToString());
            }


        }


        private void comboBoxFireAssessmentValue_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Opens its own connection through Utilities.CreateSqlServer rather than using the form's
        /// server field, and returns descriptions in the order they appear on the form.
        /// </summary>
        private System.Data.DataTable getHazardData(string hazardType)
        {
            SQLServer server = Utilities.CreateSqlServer();
            StringBuilder iQry = new StringBuilder();
            iQry.Append("SELECT [Lookup - Fire Descriptions].Description ");
            iQry.Append("FROM [Lookup - Fire Descriptions] ");

            // The opening quote of the literal is added here and the closing quote begins the next
            // Append, so the two lines must change together.
            iQry.Append("WHERE [Lookup - Fire Descriptions].DescriptionGroup = '" + SqlHelpers.SafeSqlLiteral(hazardType));
            iQry.Append("' order by [Lookup - Fire Descriptions].OrderAppearsOnForm");

            return server.GetDataTable(iQry.ToString());
        }

        /// <summary>
        /// Reads the same description table but filters on Type = 'Risk Protection' instead of
        /// DescriptionGroup, so it takes no input.
        /// </summary>
        private System.Data.DataTable getProtectorData()
        {
            SQLServer server = Utilities.CreateSqlServer();
            StringBuilder iQry = new StringBuilder();
            iQry.Append("SELECT [Lookup - Fire Descriptions].Description ");
            iQry.Append("FROM [Lookup - Fire Descriptions] ");

            iQry.Append("WHERE [Lookup - Fire Descriptions].Type = 'Risk Protection'");
            iQry.Append(" order by [Lookup - Fire Descriptions].OrderAppearsOnForm");

            return server.GetDataTable(iQry.ToString());
        }



        /// <summary>
        /// The four Has fields are picked from their distinct stored values with the contains box
        /// disabled. Any other field uses the free-text contains box and disables the value combo.
        /// </summary>
        private void comboBoxFireSummaryType_SelectedIndexChanged(object sender, EventArgs e)
        {
            System.Data.DataTable iDataTable = new System.Data.DataTable();

            if ((comboBoxFireSummaryType.Text == "HasTenants") || (comboBoxFireSummaryType.Text == "HasVacantAreas") || (comboBoxFireSummaryType.Text == "HasTenantAssessment") || (comboBoxFireSummaryType.Text == "HasLandlordAssessment"))
            {
                // Only the four Has names reach this bracketed column query.
                iDataTable = server.GetDataTable("SELECT distinct [" + SqlHelpers.SafeSqlLiteral(comboBoxFireSummaryType.Text) + "] from [Surveys - Fire - Summary]");
                comboBoxFireSummaryValue.Items.Clear();
                comboBoxFireSummaryValue.Enabled = true;

                // The contains text is emptied before it is disabled, so hidden text from an
                // earlier field is not carried into the filter.
                textBoxFireSummaryFieldContains.Text = "";
                textBoxFireSummaryFieldContains.Enabled = false;

                for (int i = 0; i < iDataTable.Rows.Count; i++)
                {
                    comboBoxFireSummaryValue.Items.Add(iDataTable.Rows[i][0].ToString());
                }

            }
            else
            {
                // Earlier distinct values are removed so the disabled combo shows only "Not
                // Applicable".
                comboBoxFireSummaryValue.Items.Clear();

                textBoxFireSummaryFieldContains.Text = "";
                textBoxFireSummaryFieldContains.Enabled = true;

                comboBoxFireSummaryValue.Enabled = false;
                comboBoxFireSummaryValue.Text = "Not Applicable";
            }
        }

    }
}
