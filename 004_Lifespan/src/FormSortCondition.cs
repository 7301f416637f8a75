using System.Windows.Forms;

namespace Lifespan
{
    /// <summary>
    /// Chooses the order of the property list: a column of the list and the direction. The
    /// ranking column is worked out in memory (IsRanking), the others give SortCriteria, the
    /// ORDER BY list for the property list query.
    /// </summary>
    public class FormSortCondition : FormSettingsFields
    {
        private static readonly string[] captions = { "UPRN", "Postcode", "Address", "Town", "Ranking" };
        private static readonly string[] columns = { "[Surveys - Properties].[UPRN]", "[Surveys - Properties].[Postcode]",
            "[Surveys - Properties].[Address1], [Surveys - Properties].[Address2]", "[Surveys - Properties].[Town]", null };

        private ComboBox comboSortBy;
        private RadioButton radioAscending, radioDescending;

        public FormSortCondition()
        {
            Text = "Sort Properties";
            comboSortBy = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
            comboSortBy.Items.AddRange(captions);
            comboSortBy.SelectedIndex = 0;
            AddField("Sort by:", comboSortBy);
            radioAscending = new RadioButton { Text = "Ascending", Checked = true, AutoSize = true };
            radioDescending = new RadioButton { Text = "Descending", AutoSize = true };
            FlowLayoutPanel order = new FlowLayoutPanel { AutoSize = true, WrapContents = false };
            order.Controls.AddRange(new Control[] { radioAscending, radioDescending });
            AddField("Order:", order);
        }

        public bool IsRanking
        {
            get { return columns[comboSortBy.SelectedIndex] == null; }
        }

        public bool IsAscendingOrder
        {
            get { return radioAscending.Checked; }
        }

        /// <summary>The chosen columns, each followed by ASC or DESC.</summary>
        public string SortCriteria
        {
            get
            {
                if (IsRanking) return null;
                string direction = IsAscendingOrder ? " ASC" : " DESC";
                return columns[comboSortBy.SelectedIndex].Replace(",", direction + ",") + direction;
            }
        }
    }
}
