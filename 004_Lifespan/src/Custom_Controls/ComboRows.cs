/*
 * Fills a ComboBox from a SQL query, one item per result row, and each item keeps every column of
 * its row as a string. The first column is what the list shows and what SelectedText matches, and
 * the second column is what SelectedValue returns and matches. Setting SQLPopulate runs the query
 * at once, through the server field if the caller assigned it beforehand, or else through a server
 * created and disposed for that one load.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan.Custom_Controls
{
    /// <summary>
    /// ComboBox whose items hold the columns of database rows.
    /// </summary>
    public class ComboRows : ComboBox
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private IContainer components;

        /// <summary>
        /// Connection used by SQLPopulate; assign it before setting SQLPopulate to load through an
        /// existing server.
        /// </summary>
        public SQLServer server;

        private string sql_populate = "";

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Number 2

        public ComboRows()
        {
        }

        /// <summary>
        /// One combo item: DataObject holds the row's column values in column order, each turned
        /// into a string, so DBNull becomes an empty string; a row ("Oak", 7) gives ["Oak", "7"].
        /// </summary>
        public class SelectedComboRows
        {
            public ArrayList DataObject = new ArrayList();

            public SelectedComboRows(DataRow TableRow)
            {
                for (int i = 0; i < TableRow.ItemArray.Length; i++)
                {
                    DataObject.Add(TableRow[i].ToString());
                }
            }

            /// <summary>
            /// The display text is the first column, or empty for a row with no columns.
            /// </summary>
            public override string ToString()
            {
                if (DataObject.Count == 0) return string.Empty;

                return DataObject[0].ToString();
            }
        }

        /// <summary>
        /// Setting selects the first item whose first column equals the value exactly and
        /// case-sensitively; with no match the current selection stays as it is.
        /// </summary>
        public string SelectedText
        {
            get { return Text; }
            set
            {
                int index = -1;

                for (int i = 0; i < Items.Count; i++)
                {
                    SelectedComboRows combo = (SelectedComboRows)Items[i];

                    if (combo.DataObject[0].ToString() == value)
                    {
                        index = i;
                        break;
                    }
                }

                if (index >= 0) SelectedIndex = index;
            }
        }

        public object SelectedValue
        {
            get
            {
                if (Items.Count == 0 || SelectedComboRowsItem.Count == 0) return string.Empty;

                // A one-column row has no value column, so the shown text is returned as the
                // value.
                if (SelectedComboRowsItem.Count == 1) return Text;

                return SelectedComboRowsItem[1];
            }
            set
            {
                int index = -1;

                for (int i = 0; i < Items.Count; i++)
                {
                    SelectedComboRows combo = (SelectedComboRows)Items[i];

                    // Matches on the second column's string form, so every item needs at least two
                    // columns here; setting SelectedValue to 7 selects the row whose DataObject[1]
                    // is "7".
                    if (combo.DataObject[1].ToString() == value.ToString())
                    {
                        index = i;
                        break;
                    }
                }

                if (index >= 0) SelectedIndex = index;
            }
        }

        [Browsable(false)]
        public ArrayList SelectedComboRowsItem
        {
            get
            {
                if (Items.Count == 0) return new ArrayList();

                SelectedComboRows combo = (SelectedComboRows)SelectedItem;
                if (combo == null) return new ArrayList();
                // Returns the item's own list, so changes to it alter the stored item.
                return combo.DataObject;
            }
        }

        #endregion Number 2

        [Description(
             "Populate a ComboBox with results from a SQL statement, using the default connection string.")]
        [Category("Data")]
        [Browsable(true)]
        public string SQLPopulate
        {
            set
            {
                // Stored before the design-mode check so the getter returns the query even in the
                // designer.
                sql_populate = value;
                // Don't try to connect to a data source if we are in design mode!
                if (DesignMode)
                    return;

                // Null or empty SQL leaves the current items untouched.
                if (!string.IsNullOrEmpty(sql_populate))
                {
                    // Items are cleared before the query runs, so a failing query leaves the combo
                    // empty.
                    Items.Clear();
                    bool dispose = false;
                    if (server == null)
                    {
                        server = Utilities.CreateSqlServer();
                        dispose = true;
                    }

                    try
                    {
                        DataTable table = server.GetDataTable(sql_populate);
                        for (int i = 0; i < table.Rows.Count; i++)
                        {
                            DataRow row = table.Rows[i];
                            Items.Add(new SelectedComboRows(row));
                        }
                    }
                    catch (Exception exception)
                    {
                        // Failures are reported through HandleException and not thrown on, so the
                        // setter itself does not fail.
                        Utilities.HandleException("Unable to populate ComboRows \"" + sql_populate + "\"", exception);
                    }
                    finally
                    {
                        if (dispose)
                        {
                            server.Dispose();
                        }
                    }
                }
            }
            get { return sql_populate; }
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
        }
    }
}
