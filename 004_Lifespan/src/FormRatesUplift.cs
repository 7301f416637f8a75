/*
 * Changes the Cost of rate rows by a percentage, either for all survey types or for one chosen in
 * the combo box. The combo's first entry stands for all types, and the other entries follow the
 * order of the types list read in the constructor. SaveFields turns the choice into a type code,
 * where 0 means all, and runs one UPDATE after the user confirms. Cyclical and original costs are
 * not touched.
 */
using System.Collections;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Raises (or, with a negative percentage, lowers) the costs of the schedule of rates by a
    /// percentage, for every survey type or for one.
    /// </summary>
    public class FormRatesUplift : FormSettingsFields
    {
        private ComboBox ratesType;
        private NumericUpDown percentage;
        /// <summary>
        /// Types in the same order as the combo entries after its first, "(All survey types)",
        /// entry.
        /// </summary>
        private ArrayList types;

        public FormRatesUplift()
        {
            Text = "Rates Uplift";
            types = new RatesTypeDao().SelectMultipleRatesType();
            ratesType = new ComboBox();
            ratesType.DropDownStyle = ComboBoxStyle.DropDownList;
            ratesType.Items.Add("(All survey types)");
            foreach (RatesType type in types)
                ratesType.Items.Add(type.Type);
            ratesType.SelectedIndex = 0;
            AddField("Survey type:", ratesType);
            percentage = new NumericUpDown();
            percentage.DecimalPlaces = 2;
            percentage.Minimum = -100;
            // A minimum of -100 gives a factor no lower than 0, so a cost can be cut to zero but
            // never turned negative.
            percentage.Maximum = 1000;
            AddField("Uplift (%):", percentage);
        }

        protected override bool SaveFields()
        {
            // A zero change writes nothing but still counts as a successful save.
            if (percentage.Value == 0)
                return true;
            // Answering No returns false, so nothing is changed.
            if (MessageBox.Show("Change every rate cost of " + ratesType.SelectedItem + " by " + percentage.Value + "%?", "Rates uplift", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return false;
            string sql = "update [Lookup - Rates Data] set [Cost] = [Cost] * @factor where [RatesHeaderCode] in " +
                "(select h.[RatesHeaderCode] from [Lookup - Rates Header] h inner join [Lookup - Rates Items] i on i.[RatesItemCode] = h.[RatesItemCode] " +
                "inner join [Lookup - Rates Groups] g on g.[RatesGroupCode] = i.[RatesGroupCode] " +
                "where @type = 0 or g.[RatesTypeCode] = @type)";
            // The combo index is one ahead of the list because of the "(All survey types)" entry,
            // so index 2 is types[1]. Code 0 selects every type through "@type = 0" in the SQL.
            int typeCode = ratesType.SelectedIndex == 0 ? 0 : ((RatesType)types[ratesType.SelectedIndex - 1]).RatesTypeCode;
            Utilities.CreateSqlServer().Execute(sql,
                new SqlParameter("@factor", (double)(1 + percentage.Value / 100)),
                new SqlParameter("@type", typeCode));
            return true;
        }
    }
}
