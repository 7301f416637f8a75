/*
 * Handles the scaffold and replacement-life inputs of the planned maintenance form and commits the
 * form when OK is pressed. Choosing a scaffold location either disables and zeroes the scaffold
 * fields or enables them, and reloads the type list. Choosing a type reloads the heights, and
 * choosing a height looks up a scaffold code. Changing the quantity recomputes the scaffold total.
 * OK validates, may warn about an inconsistent replacement year, saves as a create or an edit, may
 * offer a linked cyclical item, then refreshes and closes. The location, type and height handlers
 * each clear the shared fRepair flag first.
 */
namespace Lifespan
{
    using System;
    using System.Windows.Forms;

    using Lifespan.Business_Objects;
    using Lifespan.Common;
    using Lifespan.Core;
    using Lifespan.Custom_Controls;
    using Lifespan.Data_Access_Objects;
    using Lifespan.Transfer_Objects;

    public partial class FormPlannedMaintenance_Modify : Form
    {
        /// <summary>
        /// An empty location only clears fRepair. "Not Required" disables the scaffold type,
        /// height, quantity and cost fields and zeroes their values; any other location re-enables
        /// them.
        /// </summary>
        private void ReplaceScaffoldLocation_SelectedIndexChanged(object sender, EventArgs e)
        {
            fRepair = false;
            if (string.IsNullOrEmpty(ReplaceScaffoldLocation.Text))
            {
            }
            else
            {
                string location = ReplaceScaffoldLocation.Text;
                switch (location)
                {
                    case "Not Required":
                        ReplaceScaffoldType.Enabled = false;
                        ReplaceScaffoldHeight.Enabled = false;
                        ReplaceScaffoldQuantity.Enabled = false;
                        ReplaceScaffoldCost.Enabled = false;
                        // The code is set directly here because no type or height applies, so the
                        // height handler's FindACode lookup is never reached for this case.
                        ReplaceScaffoldCode = "0.00.0";
                        ReplaceScaffoldUnitCost.Text = "0";
                        ReplaceScaffoldQuantity.Text = "0";
                        ReplaceScaffoldCost.Text = "0";
                        break;
                    default:
                        ReplaceScaffoldType.Enabled = true;
                        ReplaceScaffoldHeight.Enabled = true;
                        ReplaceScaffoldQuantity.Enabled = true;
                        ReplaceScaffoldCost.Enabled = true;
                        break;
                }

                // This runs after the switch for every non-empty location, so even "Not Required"
                // reloads the now-disabled type list. Single quotes in the location are doubled
                // inside the SQL literal.
                populatecombo.Populate(ReplaceScaffoldType, "SELECT DISTINCT Type FROM [Lookup - Scaffold] WHERE (Location='" + location.Replace("'", "''") + "')");
            }
        }

        /// <summary>
        /// Heights are loaded only once a location and type are chosen, so by this point all three
        /// scaffold choices exist for FindACode to work from.
        /// </summary>
        private void ReplaceScaffoldHeight_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            fRepair = false;
            this.FindACode();
        }

        /// <summary>
        /// Runs on every keystroke in the quantity box, including while the text is partly typed.
        /// </summary>
        private void ReplaceScaffoldQuantity_TextChanged(object sender, System.EventArgs e)
        {
            // The total is left alone while the quantity is not a whole number or the unit cost is
            // empty.
            int quantity;
            if (!int.TryParse(this.ReplaceScaffoldQuantity.Text, out quantity) || string.IsNullOrEmpty(this.ReplaceScaffoldUnitCost.Text))
            {
            }
            else
            {
                // Total scaffold cost is quantity times unit cost, e.g. 3 at 12.50 gives 37.50.
                decimal du = quantity * Convert.ToDecimal(this.ReplaceScaffoldUnitCost.Text);
                // Convert.ToDecimal parses the unit cost text with the current culture, and the
                // total is written back with the same culture.
                this.ReplaceScaffoldCost.Text = du.ToString();
            }
        }

        /// <summary>
        /// Heights are filtered by both the current location and the chosen type, so the location
        /// must be chosen first. Both values have single quotes doubled.
        /// </summary>
        private void ReplaceScaffoldType_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            fRepair = false;
            populatecombo.Populate(this.ReplaceScaffoldHeight, "SELECT Height FROM [Lookup - Scaffold] WHERE [Location]='" + this.ReplaceScaffoldLocation.Text.Replace("'", "''") + "' AND [Type]='" + this.ReplaceScaffoldType.Text.Replace("'", "''") + "'");
        }

        /// <summary>
        /// An empty life or "0" is forced to "1". Setting Text raises TextChanged again, so the
        /// nested call sees "1" and runs ChangeYears(false), and this call then runs it a second
        /// time.
        /// </summary>
        private void ReplaceLife_TextChanged(object sender, System.EventArgs e)
        {
            if (string.IsNullOrEmpty(this.ReplaceLife.Text))
            {
                this.ReplaceLife.Text = "1";
            }
            else
                if (this.ReplaceLife.Text == "0")
            {
                this.ReplaceLife.Text = "1";
            }
            this.ChangeYears(false);
        }

        /// <summary>
        /// Joins the fields into one comma-separated SQL value list in a fixed order. ActionType
        /// and ScaffoldCode are quoted and passed through SafeSqlLiteral, the four booleans become
        /// bits, and the rest are written as plain text. For example, property 12 and header 5
        /// begin the list "12,5,…".
        /// </summary>
        private string FormatMaintenanceDataFieldValues(MaintenanceData MD)
        {
            string result = MD.PropertyCode.ToString() + "," + MD.MaintenanceHeaderCode.ToString() + "," + MD.Category1Code.ToString() + "," + MD.Category2Code.ToString() + "," + MD.Category3Code.ToString() + "," +
            MD.Category4Code.ToString() + "," + MD.MaintenanceGroupCode.ToString() + "," + MD.RatesItemCode.ToString() + "," + MD.RatesHeaderCode.ToString() + "," + MD.RatesDataCode + "," +
            MD.ElementCode.ToString() + "," + MD.SubelementCode.ToString() + ",'" + SqlHelpers.SafeSqlLiteral(MD.ActionType) + "'," + MD.ActionYear.ToString() + "," + MD.ConditionCode + "," +
            MD.PriorityCode.ToString() + "," + MD.RemainingLife.ToString() + "," + MD.Quantity.ToString() + "," + MD.Cost.ToString() + "," + SqlHelpers.ConvertBooleanToBit(MD.CostOverride) + ",'" +
            SqlHelpers.SafeSqlLiteral(MD.ScaffoldCode) + "'," + MD.ScaffoldQuantity.ToString() + "," + MD.ScaffoldCost.ToString() + "," + SqlHelpers.ConvertBooleanToBit(MD.Completed) + "," +
            MD.OriginalActionYear + "," + MD.OriginalCost + "," + MD.OriginalScaffoldCost + "," + SqlHelpers.ConvertBooleanToBit(MD.OriginalCompleted);

            return result;
        }

        private void Ok_Click(object sender, System.EventArgs e)
        {
            // A failed validation returns before any database work, leaving the form open.
            if (!validator.ValidateControls())
                return;

            // The year check runs only when an installation date is entered. When creating, the
            // rates data code comes from DataObject[1] of the selected material; when editing, it
            // comes from CurrentSelection.
            if (InstallationDate.NullableValue != null)
            {
                using (SQLServer lcDatabase = Core.Utilities.CreateSqlServer())
                {
                    RatesDao rdao = new RatesDao();

                    try
                    {
                        int currentRatesDataCode;
                        if (editmode == Core.Utilities.EditMode.Create)
                        {
                            var selectedMaterial = (ComboObjects)NewMaterialList.Items[NewMaterialList.SelectedIndex];
                            currentRatesDataCode = Convert.ToInt32(selectedMaterial.DataObject[1]);
                        }
                        else
                            currentRatesDataCode = CurrentSelection.RatesDataCode;

                        RatesData rd = rdao.SelectRatesData(currentRatesDataCode, lcDatabase);

                        // For example, installation in 2010 with a life of 25 matches a
                        // replacement year of 2035 and shows no prompt. A year of 2030 prompts,
                        // and answering No returns without saving.
                        if (InstallationDate.NullableValue.HasValue &&  InstallationDate.NullableValue.Value.Year + rd.Life != Convert.ToInt32(ReplaceYear.Text))
                        {
                            DialogResult dr = MessageBox.Show("The Installation Date and Lifecycle are inconsistent with this Year of Replacement, continue anyway?", "Inconsistent", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                            if (dr == DialogResult.No)
                                return;
                        }
                    }
                    catch (Exception ex)
                    {
                        // An exception during the check is reported through HandleException, and
                        // saving still goes ahead.
                        Core.Utilities.HandleException(ex);
                    }
                }
            }

            // fResult is true only when the create or edit call reports success; otherwise nothing
            // further happens and the form stays open.
            bool fResult = false;
            if (editmode == Core.Utilities.EditMode.Create)
                fResult = this.CreateNewPlannedMaintenance();
            else
                fResult = this.EditExistingPlannedMaintenance();

            if (fResult)
            {
                Core.Utilities.paApply paApplyItems;
                // The radio buttons set how widely the change applies. With neither filter option
                // checked, only the highlighted item is used.
                if (radioButtonCurrentFilter.Checked)
                    paApplyItems = Core.Utilities.paApply.paApplySelected;
                else if (radioButtonALLCurrentFilter.Checked)
                    paApplyItems = Core.Utilities.paApply.paApplyAll;
                else
                    paApplyItems = Core.Utilities.paApply.paApplyHighlightedOnly;

                // auto create an associated cyclical item?
                //	( we obv only need to auto create if we have highlighted only as its
                // the specific parts from the planned item we need..when you have MORE than
                // one planned item selected (either multi highlighted or an entire filter selection
                // you cant really work out what part might be required)

                if (editmode == Core.Utilities.EditMode.Create && paApplyItems == Core.Utilities.paApply.paApplyHighlightedOnly)
                {
                    // Only a single new highlighted item reaches this point. The group and item
                    // codes come from DataObject[0], and the rates data code comes from
                    // DataObject[1] of the material.
                    var cs = (ComboObjects)Group.Items[Group.SelectedIndex];
                    var cm = (ComboObjects)Item.Items[Item.SelectedIndex];
                    var cr = (ComboObjects)NewMaterialList.Items[NewMaterialList.SelectedIndex];

                    int iGroupCode = Convert.ToInt32(cs.DataObject[0]);
                    int iItemCode = Convert.ToInt32(cm.DataObject[0]);
                    int iRatesDataCode = Convert.ToInt32(cr.DataObject[1]);

                    using (SQLServer database = Core.Utilities.CreateSqlServer())
                    {
                        CyclicalHeaderDao cyclHeaDao = new CyclicalHeaderDao();
                        MaintenanceDao mainDao = new MaintenanceDao();
                        RatesDao ratesDao = new RatesDao();
                        try
                        {
                            RatesData rd = ratesDao.SelectRatesData(iRatesDataCode, database);
                            // The maintenance header is found from the property, group and item,
                            // so the cyclical form opened below is attached to the same header.
                            int mainHeadCode = mainDao.GetMaintenanceHeaderCode(PropertyCode, iGroupCode, iItemCode, database);
                            cyclHeaDao.SelectCyclicalHeader(mainHeadCode, database);

                            // The offer appears only when the rates data is flagged as needing
                            // cyclical maintenance. Answering Yes opens the cyclical form modally
                            // in create mode; whatever happens there, this form goes on to refresh
                            // and close.
                            if (rd.RequiresCyclicalMaintenance == true)
                            {
                                DialogResult dr = MessageBox.Show("This planned item also requires cyclical maintenance, add this now?", "Cyclical Link", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                                if (dr == DialogResult.Yes)
                                {
                                    FormCyclicalMaintenance_Modify fm_cm = new FormCyclicalMaintenance_Modify();
                                    fm_cm.LoadFormData(PropertyCode, mainHeadCode, Core.Utilities.EditMode.Create);
                                    fm_cm.ShowDialog();
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            // Errors in the cyclical-link step are reported, but the saved planned
                            // item stands and the form still refreshes and closes.
                            Core.Utilities.HandleException(ex);
                        }
                    }
                }

                // call all interested parties to refresh
                eh(PropertyCode);

                // The form closes itself only after a successful save and the refresh callback;
                // on failure it stays open for correction. (Disposing a modal form under Mono
                // leaves the main window disabled; closing ends the dialog on both.)
                this.Close();
            }
        }
    }
}
