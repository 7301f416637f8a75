/*
 * Shows the improvement measures held on a SAP2005WS object as a grid with one row for each
 * lettered measure. The user ticks which measures stay selected, then either recalculates the
 * ratings through the service or saves them. Measure properties are read and written by reflection
 * from names built as letter, underscore and field, so A_Status, A_Selected and the rest must
 * exist on SAP2005Improvements for every letter from A to V. TakeSelection copies the checkbox
 * states back onto the object before either button acts. LoadFormData must run first, because it
 * sets sap2005WS.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.RdSAP2005WS;

namespace Lifespan
{
    /// <summary>
    /// Lets the user choose which recommended RdSAP 2005 improvement measures (A to V) stay
    /// selected, recalculates the potential ratings through the RdSAP 2005 service and saves the
    /// measures of the property.
    /// </summary>
    public partial class FormRdSAP2005ImprovementMeasures : Form
    {
        public delegate void UpdateHandler(int PropertyCode);
        public event UpdateHandler UpdateParentControl;

        private const string Recommended = "Recommended";
        private const string RecommendationCancelled = "Recommendation Cancelled";

        /// <summary>
        /// Holds both the survey and the current measures. Recalculate replaces the measures on
        /// this object.
        /// </summary>
        private SAP2005WS sap2005WS;
        /// <summary>
        /// One checkbox for each shown measure, keyed by its prefix such as "A_". It is rebuilt on
        /// every ShowMeasures.
        /// </summary>
        private readonly Dictionary<string, CheckBox> selected = new Dictionary<string, CheckBox>();

        public FormRdSAP2005ImprovementMeasures()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The service object must hold the survey (SAP2005DataReducedWS) and its measures
        /// (SAP2005ImprovementsWS).
        /// </summary>
        public void LoadFormData(SAP2005WS sap2005WSIn, Utilities.EditMode editMode)
        {
            sap2005WS = sap2005WSIn;
            ShowMeasures();
        }

        /// <summary>
        /// Looks up a public property by name. An unknown name gives null from GetProperty, and the
        /// call then throws.
        /// </summary>
        private static object Value(SAP2005Improvements improvements, string name)
        {
            return typeof(SAP2005Improvements).GetProperty(name).GetValue(improvements, null);
        }

        private void ShowMeasures()
        {
            SAP2005Improvements improvements = sap2005WS.SAP2005ImprovementsWS;
            tableMeasures.SuspendLayout();
            // The grid is rebuilt from scratch, so after a recalculation its rows match the new
            // measures.
            tableMeasures.Controls.Clear();
            selected.Clear();
            // The grid has five columns, so these headers make the first row and every five
            // controls added below make one measure row.
            foreach (string column in new[] { "Measure", "Status", "Cost saving", "SAP change", "EI change" })
                tableMeasures.Controls.Add(new Label { Text = column, AutoSize = true });
            for (char letter = 'A'; letter <= 'V'; letter++)
            {
                string prefix = letter + "_";
                string status = Convert.ToString(Value(improvements, prefix + "Status"));
                // A measure with an empty status gets no row and no checkbox, so TakeSelection
                // leaves its Selected value as it was.
                if (status == "") continue;
                // Only recommended or cancelled measures can be ticked. Any other status shows its
                // stored Selected value disabled.
                bool choosable = status == Recommended || status == RecommendationCancelled;
                CheckBox box = new CheckBox { Text = letter.ToString(), AutoSize = true, Enabled = choosable, Checked = (bool)Value(improvements, prefix + "Selected") };
                selected[prefix] = box;
                tableMeasures.Controls.Add(box);
                tableMeasures.Controls.Add(new Label { Text = status, AutoSize = true });
                tableMeasures.Controls.Add(new Label { Text = Value(improvements, prefix + "CostSaving").ToString(), AutoSize = true });
                // The double casts unbox, so SAPchange and EIchange must be double properties.
                tableMeasures.Controls.Add(new Label { Text = Math.Round((double)Value(improvements, prefix + "SAPchange"), 2).ToString(), AutoSize = true });
                tableMeasures.Controls.Add(new Label { Text = Math.Round((double)Value(improvements, prefix + "EIchange"), 2).ToString(), AutoSize = true });
            }
            tableMeasures.ResumeLayout();
            labelRatings.Text = "Current SAP " + Math.Round(improvements.Current_SAPvalue, 2) + ", EI " + Math.Round(improvements.Current_EIvalue, 2)
                + "    Potential SAP " + Math.Round(improvements.Potential_SAPvalue, 2) + ", EI " + Math.Round(improvements.Potential_EIvalue, 2);
        }

        private void TakeSelection()
        {
            foreach (KeyValuePair<string, CheckBox> measure in selected)
                typeof(SAP2005Improvements).GetProperty(measure.Key + "Selected").SetValue(sap2005WS.SAP2005ImprovementsWS, measure.Value.Checked, null);
        }

        private void buttonRecalculate_Click(object sender, EventArgs e)
        {
            // The ticks are copied onto the measures first, so the service recalculates with the
            // user's current selection.
            TakeSelection();
            Cursor = Cursors.WaitCursor;
            SAP2005Improvements recalculated = sap2005WS.RdSAP2005_Improvement_Recalculate(sap2005WS.SAP2005DataReducedWS, sap2005WS.SAP2005ImprovementsWS);
            Cursor = Cursors.Default;
            // The service reports its own failures and then gives null; the measures stay as they were.
            if (recalculated == null) return;
            sap2005WS.SAP2005ImprovementsWS = recalculated;
            ShowMeasures();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // The save writes the selection together with whatever ratings the last recalculation
            // left on the object. Without a Recalculate, the potential ratings stay as they were
            // loaded.
            TakeSelection();
            try
            {
                new SAP2005ImprovementMeasures().UpdateSAP2005Improvements(sap2005WS.SAP2005ImprovementsWS);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the improvement measures", ex);
                return;
            }
            // The parent is notified only after the save has succeeded.
            UpdateParentControl?.Invoke((int)sap2005WS.SAP2005ImprovementsWS.PropertyCode);
            DialogResult = DialogResult.OK;
        }
    }
}
