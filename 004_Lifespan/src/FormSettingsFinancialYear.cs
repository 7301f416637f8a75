/*
 * Edits the financial-year start as two number boxes, day 1..31 and month 1..12. The boxes are
 * loaded from SystemSettings and written back by SaveFields on OK.
 */
using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>The day and month the organisation's financial year starts on.</summary>
    public class FormSettingsFinancialYear : FormSettingsFields
    {
        private NumericUpDown day, month;

        public FormSettingsFinancialYear()
        {
            Text = "Start of Financial Period";
            day = Number(1, 31, SystemSettings.FinancialDay);
            month = Number(1, 12, SystemSettings.FinancialMonth);
            AddField("Day:", day);
            AddField("Month:", month);
        }

        private static NumericUpDown Number(int min, int max, int value)
        {
            NumericUpDown box = new NumericUpDown();
            box.Minimum = min;
            box.Maximum = max;
            // An out-of-range stored value falls back to the minimum, not the nearest bound: a
            // stored day of 40 shows as 1.
            box.Value = value < min || value > max ? min : value;
            return box;
        }

        protected override bool SaveFields()
        {
            // The boxes hold whole numbers within their ranges, so the casts lose nothing. Day and
            // month are saved as shown, each on its own.
            SystemSettings.FinancialDay = (int)day.Value;
            SystemSettings.FinancialMonth = (int)month.Value;
            return true;
        }
    }
}
