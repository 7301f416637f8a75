/*
 * Edits one data-analysis setting picked by LoadFormData: the analysed time frame in whole years,
 * or the discount rate. LoadFormData builds one NumericUpDown, sets its range and clamps the
 * stored value into it, then adds it as the dialog's only field. SaveFields, called by the shared
 * OK handler, writes the box back to the setting the mode names.
 */
using System;
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// One data-analysis setting: the time frame (years of the lifespan analysed, at most
    /// SystemSettings.MaximumLifespan) or the discount rate.
    /// </summary>
    public class FormSettingsDataAnalysis : FormSettingsFields
    {
        public enum EditMode
        {
            TimeFrame,
            DiscountRate
        }

        /// <summary>
        /// Set by LoadFormData; SaveFields reads it to choose which setting to write.
        /// </summary>
        private EditMode mode;
        private NumericUpDown value;

        public void LoadFormData(EditMode ModeIn)
        {
            mode = ModeIn;
            value = new NumericUpDown();
            if (mode == EditMode.TimeFrame)
            {
                Text = "Time Frame";
                value.Minimum = 1;
                value.Maximum = SystemSettings.MaximumLifespan;
                // Clamps into 1..MaximumLifespan so the box accepts the value: with a maximum of,
                // say, 60, a stored 0 shows as 1 and a stored 75 as 60.
                value.Value = Math.Max(1, Math.Min(SystemSettings.MaximumLifespan, SystemSettings.Lifespan));
                AddField("Years:", value);
            }
            else
            {
                Text = "Discount Rate";
                value.DecimalPlaces = 2;
                value.Maximum = 100;
                // Minimum keeps its default of 0, so the rate is clamped into 0..100: a stored 150
                // shows as 100, a stored -5 as 0.
                value.Value = (decimal)Math.Max(0, Math.Min(100, SystemSettings.DiscountRate));
                AddField("Discount rate:", value);
            }
        }

        protected override bool SaveFields()
        {
            if (mode == EditMode.TimeFrame)
                SystemSettings.Lifespan = (int)value.Value;
            else
                SystemSettings.DiscountRate = (double)value.Value;
            return true;
        }
    }
}
