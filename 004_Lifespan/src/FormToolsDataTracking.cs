/*
 * Searches the change log table and shows the matching rows in a read-only grid, with a count. The
 * field list is filled from a fixed set of column names, each shown under its data dictionary
 * description. The search button, which is also the Enter key, builds the query from the chosen
 * dates, field and text, runs it, and binds the resulting table to the grid.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// The data tracker: the changes logged in [History Data] between two dates, optionally only
    /// those whose chosen field contains a given text, newest first.
    /// </summary>
    public class FormToolsDataTracking : Form
    {
        /// <summary>A database field shown under its readable name.</summary>
        public class FieldItem
        {
            /// <summary>
            /// The column name put into the SQL text. The combo box only ever holds names from
            /// SearchFields.
            /// </summary>
            public string DatabaseFieldName;
            public string HumanFieldName;

            public FieldItem(string DatabaseFieldName, string HumanFieldName)
            {
                this.DatabaseFieldName = DatabaseFieldName;
                this.HumanFieldName = HumanFieldName;
            }

            /// <summary>
            /// The combo box displays items by ToString, so the user sees the readable name.
            /// </summary>
            public override string ToString()
            {
                return HumanFieldName;
            }
        }

        private static readonly string[] SearchFields = { "UPRN", "Address", "TableName", "Action", "RecordDescription", "LifespanUserName", "ProcedureName" };

        private DateTimePicker pickerFrom;
        private DateTimePicker pickerTo;
        private ComboBox comboField;
        private TextBox textSearch;
        private Button buttonSearch;
        private DataGridView gridHistory;
        private Label labelCount;

        public FormToolsDataTracking()
        {
            InitializeComponent();
            DataDictionary dictionary = new DataDictionary();
            foreach (string field in SearchFields)
                comboField.Items.Add(new FieldItem(field, dictionary.GetHumanDescription(DataDictionary.LifespanDataSets.HistoryData, field)));
            comboField.SelectedIndex = 0;
            // The default range runs from one month ago up to today.
            pickerFrom.Value = DateTime.Today.AddMonths(-1);
            pickerTo.Value = DateTime.Today;
        }

        private void buttonSearch_Click(object sender, EventArgs e)
        {
            // The chosen column goes into the SQL text in brackets, while the search text goes in
            // as the @Search parameter.
            string field = ((FieldItem)comboField.SelectedItem).DatabaseFieldName;
            // The field filter is added only when search text is given; the dates always apply.
            string sql = "select [Date],[UPRN],[Address],[TableName],[Action],[RecordDescription],[ProcedureName],[LifespanUserName],[NetworkUserName],[DataBeforeChange],[DataAfterChange] "
                + "from [History Data] where [Date] >= @From and [Date] < @To"
                + (textSearch.Text.Length > 0 ? " and [" + field + "] like @Search" : string.Empty)
                + " order by [Date] desc";
            Cursor = Cursors.WaitCursor;
            try
            {
                using (SQLServer server = Utilities.CreateSqlServer())
                using (SqlConnection connection = new SqlConnection(server.ConnectionString))
                {
                    SqlCommand command = new SqlCommand(sql, connection);
                    command.Parameters.AddWithValue("@From", pickerFrom.Value.Date);
                    // The upper bound is the day after the To date and is exclusive, so the whole
                    // To day is included. For example, To 5 March gives [Date] < 6 March 00:00.
                    command.Parameters.AddWithValue("@To", pickerTo.Value.Date.AddDays(1));
                    // @Search is always added, even when the SQL does not use it. The text is
                    // escaped for LIKE and wrapped in %, so it matches anywhere. Doubled single
                    // quotes are turned back into single ones because the value is passed as a
                    // parameter, not as SQL text.
                    command.Parameters.AddWithValue("@Search", "%" + SqlHelpers.SafeSqlLikeClauseLiteral(textSearch.Text).Replace("''", "'") + "%");
                    DataTable table = new DataTable();
                    // Fill opens the closed connection and closes it again.
                    new SqlDataAdapter(command).Fill(table);
                    gridHistory.DataSource = table;
                    labelCount.Text = table.Rows.Count + " changes";
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to read the data tracker log.", ex);
            }
            finally
            {
                // Restored in finally, so an error does not leave the wait cursor showing.
                Cursor = Cursors.Default;
            }
        }

        private void InitializeComponent()
        {
            this.pickerFrom = new DateTimePicker() { Format = DateTimePickerFormat.Short, Width = 110 };
            this.pickerTo = new DateTimePicker() { Format = DateTimePickerFormat.Short, Width = 110 };
            this.comboField = new ComboBox() { DropDownStyle = ComboBoxStyle.DropDownList, Width = 160 };
            this.textSearch = new TextBox() { Width = 160 };
            this.buttonSearch = new Button() { Text = "Search" };
            this.gridHistory = new DataGridView() { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false };
            this.labelCount = new Label() { AutoSize = true };
            this.buttonSearch.Click += new EventHandler(this.buttonSearch_Click);

            FlowLayoutPanel top = new FlowLayoutPanel() { Dock = DockStyle.Top, AutoSize = true };
            top.Controls.Add(new Label() { Text = "From", AutoSize = true });
            top.Controls.Add(this.pickerFrom);
            top.Controls.Add(new Label() { Text = "To", AutoSize = true });
            top.Controls.Add(this.pickerTo);
            top.Controls.Add(this.comboField);
            top.Controls.Add(new Label() { Text = "contains", AutoSize = true });
            top.Controls.Add(this.textSearch);
            top.Controls.Add(this.buttonSearch);
            top.Controls.Add(this.labelCount);

            this.AcceptButton = this.buttonSearch;
            this.ClientSize = new System.Drawing.Size(900, 520);
            this.Controls.Add(this.gridHistory);
            this.Controls.Add(top);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Data Tracker";
        }
    }
}
