using System;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Creates a cost model or edits the current one: its name, who prepared it and for whom,
    /// its purpose, the years it covers and the annual budget. Filters, groupings and commands
    /// of an edited model are kept.
    /// </summary>
    public partial class CostModelling_Wizard : Form
    {
        public CostModel CurrentCostModel;

        public CostModelling_Wizard()
        {
            InitializeComponent();
        }

        /// <summary>
        /// In Create mode the wizard starts a new model that keeps model's filters and exclusions;
        /// in Update mode it edits a copy of model, so Cancel leaves the original untouched.
        /// </summary>
        public void LoadFormData(int ModelCode, Utilities.EditMode Mode, CostModel model)
        {
            if (Mode == Utilities.EditMode.Create)
            {
                CurrentCostModel = new CostModel();
                if (model != null)
                {
                    CurrentCostModel.ReportFilters = model.ReportFilters.Clone();
                    CurrentCostModel.Exclusions = (FilterAssetTypes)model.Exclusions.Clone();
                }
                CurrentCostModel.StartYear = DateTime.Now.Year;
                CurrentCostModel.EndYear = DateTime.Now.Year + 9;
                CurrentCostModel.DateCreated = DateTime.Now;
                Text = "New Cost Model";
            }
            else
            {
                CurrentCostModel = model.Clone();
                Text = "Cost Model Wizard";
            }
            CurrentCostModel.ModelCode = ModelCode;

            textModelName.Text = CurrentCostModel.ModelName;
            textPreparedBy.Text = CurrentCostModel.PreparedBy;
            textPreparedFor.Text = CurrentCostModel.PreparedFor;
            textPurpose.Text = CurrentCostModel.Purpose;
            numericStartYear.Value = Math.Max(numericStartYear.Minimum, Math.Min(numericStartYear.Maximum, CurrentCostModel.StartYear));
            numericEndYear.Value = Math.Max(numericEndYear.Minimum, Math.Min(numericEndYear.Maximum, CurrentCostModel.EndYear));
            numericAnnualBudget.Value = Math.Max(0, Math.Min(numericAnnualBudget.Maximum, CurrentCostModel.AnnualBudget));
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(textModelName.Text.Trim()))
            {
                MessageBox.Show("Please give the model a name.", "Cost Model", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            if (numericEndYear.Value < numericStartYear.Value)
            {
                MessageBox.Show("The end year must not be before the start year.", "Cost Model", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            CurrentCostModel.ModelName = textModelName.Text.Trim();
            CurrentCostModel.PreparedBy = textPreparedBy.Text;
            CurrentCostModel.PreparedFor = textPreparedFor.Text;
            CurrentCostModel.Purpose = textPurpose.Text;
            CurrentCostModel.StartYear = (int)numericStartYear.Value;
            CurrentCostModel.EndYear = (int)numericEndYear.Value;
            CurrentCostModel.AnnualBudget = (int)numericAnnualBudget.Value;
            CurrentCostModel.DateLastRevised = DateTime.Now;
            DialogResult = DialogResult.OK;
        }
    }
}
