/*
 * The base list form for lookup settings: a subclass overrides GetGroups, GetItems, GetText,
 * SaveItem, DeleteItem and OpenItem, and this class drives the screen. On load, a non-null group
 * list fills the picker, and selecting its first entry reloads the items through
 * comboGroup_SelectedIndexChanged; with no groups, LoadList runs directly. Groups and Items hold
 * the same order as the picker and the list box, which is how SelectedGroup and SelectedItem find
 * the object behind an index. New, Save and double-click first offer the item to OpenItem; when it
 * returns true, the list is reloaded and inline editing is skipped.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// The list screen the lookup settings forms share: an optional group picker, the list of
    /// descriptions of the group, and a text box that names a new or the selected description.
    /// Each settings form supplies the reads and writes of its own DAO.
    /// </summary>
    public partial class FormLookupList : Form
    {
        /// <summary>
        /// Same order as comboGroup.Items; null means the form has no grouping.
        /// </summary>
        protected IList Groups;
        /// <summary>
        /// Same order as listItems.Items; replaced on every LoadList.
        /// </summary>
        protected IList Items;

        public FormLookupList()
        {
            InitializeComponent();
        }

        /// <summary>Groups shown in the picker; null hides it.</summary>
        protected virtual IList GetGroups() { return null; }
        protected virtual IList GetItems(object group) { return new ArrayList(); }
        protected virtual string GetText(object item) { return item.ToString(); }
        protected virtual string GetGroupText(object group) { return group.ToString(); }
        /// <summary>Writes a new description (item null) or the changed one.</summary>
        protected virtual void SaveItem(object group, object item, string text) { }
        protected virtual void DeleteItem(object group, object item) { }
        /// <summary>A form with its own edit dialog opens it here and returns true.</summary>
        protected virtual bool OpenItem(object group, object item) { return false; }

        protected object SelectedGroup
        {
            // Null when there are no groups or none is picked; this value is passed to every Get,
            // Save and Delete call.
            get { return Groups == null || comboGroup.SelectedIndex < 0 ? null : Groups[comboGroup.SelectedIndex]; }
        }

        protected object SelectedItem
        {
            get { return listItems.SelectedIndex < 0 ? null : Items[listItems.SelectedIndex]; }
        }

        private void FormLookupList_Load(object sender, EventArgs e)
        {
            try
            {
                Groups = GetGroups();
                // Hides the picker and its label together when there are no groups.
                comboGroup.Visible = labelGroup.Visible = Groups != null;
                if (Groups != null)
                {
                    foreach (object group in Groups)
                        comboGroup.Items.Add(GetGroupText(group));
                    // Setting the index raises SelectedIndexChanged, which loads the items; with
                    // an empty group list, the items list stays empty.
                    if (comboGroup.Items.Count > 0)
                        comboGroup.SelectedIndex = 0;
                }
                else
                {
                    LoadList();
                }
            }
            catch (Exception ex)
            {
                // The form's caption names the list in the message.
                Utilities.HandleException("Unable to retrieve the list of " + Text + ".", ex);
            }
        }

        protected void LoadList()
        {
            listItems.BeginUpdate();
            listItems.Items.Clear();
            // A null from GetItems is treated as empty, so SelectedItem can still index Items.
            Items = GetItems(SelectedGroup) ?? new ArrayList();
            foreach (object item in Items)
                listItems.Items.Add(GetText(item));
            listItems.EndUpdate();
            // Clears the name so a stale entry is not saved against the new list.
            textName.Text = "";
        }

        private void comboGroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                LoadList();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to retrieve the list of " + Text + ".", ex);
            }
        }

        private void listItems_SelectedIndexChanged(object sender, EventArgs e)
        {
            textName.Text = SelectedItem == null ? "" : GetText(SelectedItem);
        }

        private void listItems_DoubleClick(object sender, EventArgs e)
        {
            if (SelectedItem != null && OpenItem(SelectedGroup, SelectedItem))
                LoadList();
        }

        private void buttonNew_Click(object sender, EventArgs e)
        {
            if (OpenItem(SelectedGroup, null))
            {
                LoadList();
                return;
            }
            // With no selection, SelectedItem is null, so the next Save passes null and SaveItem
            // adds a description rather than changing one.
            listItems.ClearSelected();
            textName.Text = "";
            textName.Focus();
        }

        private void buttonSave_Click(object sender, EventArgs e)
        {
            // A form with its own dialog edits the selected item there instead of taking the text
            // box.
            if (SelectedItem != null && OpenItem(SelectedGroup, SelectedItem))
            {
                LoadList();
                return;
            }
            if (textName.Text.Trim().Length == 0)
            {
                MessageBox.Show("Please enter a description.", "Description required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                textName.Focus();
                return;
            }
            string text = textName.Text.Trim();
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                SaveItem(SelectedGroup, SelectedItem, text);
                LoadList();
                // Reselects the saved entry by exact text; if GetText shows it differently,
                // IndexOf gives -1 and nothing is selected. With duplicate names, the first match
                // is selected.
                listItems.SelectedIndex = listItems.Items.IndexOf(text);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the description.", ex);
            }
            finally
            {
                // Restores the cursor whether the save succeeded or failed.
                Cursor.Current = Cursors.Default;
            }
        }

        private void buttonDelete_Click(object sender, EventArgs e)
        {
            if (SelectedItem == null)
                return;
            // Anything but Yes cancels.
            if (MessageBox.Show("Delete \"" + GetText(SelectedItem) + "\"?", "Please confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            try
            {
                DeleteItem(SelectedGroup, SelectedItem);
                LoadList();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to delete the description.", ex);
            }
        }

        private void buttonClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
