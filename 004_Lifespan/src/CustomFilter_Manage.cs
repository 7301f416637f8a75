/*
 * A dialog that lists saved filter designs read through CustomFilterDesignDao, showing the shared
 * ones and the current user's own and leaving out other users'. Each list item carries its design
 * in Tag. Load deserialises that design's XML and raises SearchNow with the design and the
 * container. Delete asks first, removes the design and then rebuilds the list.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// Lists the saved filters the user may use (shared ones and the user's own, in blue); Load
    /// hands the chosen one to SearchNow, Delete removes it.
    /// </summary>
    public class CustomFilter_Manage : Form
    {
        /// <summary>
        /// Receives the chosen design together with the filter container built from its
        /// FilterDesignXml.
        /// </summary>
        public delegate void ReloadSearchResults(CustomFilterDesign cfd, CustomFilterContainer cfc);
        public event ReloadSearchResults SearchNow;

        private ListView listFilters;
        private Button buttonLoad;
        private Button buttonDelete;
        private Button buttonClose;

        public CustomFilter_Manage()
        {
            InitializeComponent();
            LoadList();
        }

        private void LoadList()
        {
            listFilters.Items.Clear();
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    foreach (CustomFilterDesign design in new CustomFilterDesignDao().SelectMultipleCustomFilterDesign(server))
                    {
                        // A filter is the user's own when its UserName is non-empty and equal to
                        // the current user's name by case-sensitive ordinal comparison. An empty
                        // or null UserName marks a shared filter.
                        bool own = !string.IsNullOrEmpty(design.UserName) && design.UserName == SystemSettings.CurrentUser.UserName;
                        // For example, a shared design shows as Everyone in the default colour,
                        // the user's own design shows the user name in blue, and another user's
                        // design is skipped.
                        if (!own && !string.IsNullOrEmpty(design.UserName))
                            continue;
                        ListViewItem item = new ListViewItem(new string[] { design.Name, own ? design.UserName : "Everyone" });
                        item.Tag = design;
                        if (own) item.ForeColor = Color.Blue;
                        listFilters.Items.Add(item);
                    }
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to list the saved filters.", ex);
                }
            }
        }

        /// <summary>
        /// Also handles a double-click on the list. With nothing selected it does nothing.
        /// </summary>
        private void buttonLoad_Click(object sender, EventArgs e)
        {
            if (listFilters.SelectedItems.Count == 0)
                return;
            CustomFilterDesign design = (CustomFilterDesign)listFilters.SelectedItems[0].Tag;
            try
            {
                CustomFilterContainer container = design.DeserialiseCustomFilterContainer(design.FilterDesignXml);
                // SearchNow is raised before the dialog result is set. If deserialising throws,
                // the error is reported and the dialog stays open.
                if (SearchNow != null)
                    SearchNow(design, container);
                DialogResult = DialogResult.OK;
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to load the filter.", ex);
            }
        }

        private void buttonDelete_Click(object sender, EventArgs e)
        {
            if (listFilters.SelectedItems.Count == 0)
                return;
            CustomFilterDesign design = (CustomFilterDesign)listFilters.SelectedItems[0].Tag;
            if (MessageBox.Show("Delete the filter '" + design.Name + "'?", "Delete Filter", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    new CustomFilterDesignDao().DeleteCustomFilterDesign(design, server);
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to delete the filter.", ex);
                }
            }
            // The list is reloaded even when the delete failed, so it always reflects a fresh
            // read.
            LoadList();
        }

        private void InitializeComponent()
        {
            this.listFilters = new ListView() { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, MultiSelect = false, HideSelection = false };
            this.buttonLoad = new Button() { Text = "Load" };
            this.buttonDelete = new Button() { Text = "Delete" };
            this.buttonClose = new Button() { Text = "Close", DialogResult = DialogResult.Cancel };
            this.listFilters.Columns.Add("Filter", 260);
            this.listFilters.Columns.Add("For", 120);
            this.listFilters.DoubleClick += new EventHandler(this.buttonLoad_Click);
            this.buttonLoad.Click += new EventHandler(this.buttonLoad_Click);
            this.buttonDelete.Click += new EventHandler(this.buttonDelete_Click);

            FlowLayoutPanel buttons = new FlowLayoutPanel() { Dock = DockStyle.Bottom, AutoSize = true, FlowDirection = FlowDirection.RightToLeft };
            buttons.Controls.Add(this.buttonClose);
            buttons.Controls.Add(this.buttonDelete);
            buttons.Controls.Add(this.buttonLoad);

            this.AcceptButton = this.buttonLoad;
            this.CancelButton = this.buttonClose;
            this.ClientSize = new Size(420, 320);
            this.Controls.Add(this.listFilters);
            this.Controls.Add(buttons);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Filter Manager";
        }
    }
}
