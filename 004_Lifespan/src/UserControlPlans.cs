/*
 * Shows the drawings recorded for one property code in a list, colours the entries whose file
 * cannot be found red, and offers view, create, edit, delete and rename actions from a context
 * menu. The parent PropertyAssets form drives it through its UpdateModules and ClearModules
 * events, which are subscribed on Load and released when the handle is destroyed. LoadFormData
 * stores the current property code in the PropertyCode field, and every menu handler reuses it to
 * open dialogs or reload the list. A stored filename that is not rooted is resolved against
 * SystemSettings.DrawingPath; a rooted one is used as it stands.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Properties;
using File=System.IO.File;
using Application=System.Windows.Forms.Application;

namespace Lifespan
{
    public partial class UserControlPlans : UserControl
    {
        #region Delegates

        /// <summary>
        /// Let updateControl and clearControl marshal themselves onto the control's UI thread
        /// through Invoke.
        /// </summary>
        private delegate void updateCall(int PropertyCode);
        private delegate void clearCall();

        #endregion

        public UserControlPlans()
        {
            InitializeComponent();
        }

        /// <summary>
        /// When called from another thread, the call is re-run synchronously on the UI thread and
        /// the original call returns, so LoadFormData runs exactly once and only on the UI thread.
        /// </summary>
        public void updateControl(int PropertyCode)
        {
            if (InvokeRequired)
            {
                updateCall d = updateControl;
                Invoke(d, new object[] { PropertyCode });
                return;
            }

            LoadFormData(PropertyCode);
        }

        /// <summary>
        /// Disables the control and empties the list; it is marshalled to the UI thread the same
        /// way as updateControl.
        /// </summary>
        public void clearControl()
        {
            if (InvokeRequired)
            {
                clearCall d = clearControl;
                Invoke(d);
                return;
            }

            Enabled = false;
            Clear();
        }

        /// <summary>
        /// Rebuilds the list from DrawingDao for the given property code, with subitems in the same
        /// order as the Description, Filename and Survey Type columns.
        /// </summary>
        private void LoadFormData(int PropertyCode)
        {
            Enabled = true;
            this.PropertyCode = PropertyCode;

            Clear();

            var drawingDao = new DrawingDao();

            ArrayList drawingList = drawingDao.SelectMultipleDrawing(PropertyCode);

            for (int i = 0; i < drawingList.Count; i++)
            {
                var drawing = (Drawing) drawingList[i];

                var item = new ListViewItem(drawing.Description);
                item.SubItems.Add(drawing.Filename);

                // For example, a Filename of "site.dwg" with DrawingPath "D:\Plans" gives
                // "D:\Plans\site.dwg", while "C:\x\a.dwg" is kept as is.
                string fileName = Path.Combine(SystemSettings.DrawingPath, drawing.Filename);
                if (Path.IsPathRooted(drawing.Filename))
                {
                    fileName = drawing.Filename;
                }

                // A missing file does not drop the entry; it is still listed, only shown in red.
                if (!File.Exists(fileName))
                {
                    item.ForeColor = Color.Red;
                }
                item.SubItems.Add(drawing.SpecialistDescription);
                // The Drawing object is kept in Tag so that the view, edit, delete and rename
                // handlers can read it back from the selected item.
                item.Tag = drawing;
                listViewPlans.Items.Add(item);
            }

            // Only a ModulesPlans value of 1 allows creating plans; the menu's Opening handler
            // copies this state to Edit, Delete and Rename, so it gates every change.
            ToolStripMenuItemNew.Enabled = SystemSettings.CurrentUser.ModulesPlans == 1;
        }

        private void Clear()
        {
            listViewPlans.Items.Clear();
        }

        /// <summary>
        /// The host must be a PropertyAssets form, because ParentForm is cast to that type here.
        /// </summary>
        private void UserControlPlans_Load(object sender, EventArgs e)
        {
            var form = (PropertyAssets) ParentForm;
            form.UpdateModules += updateControl;
            form.ClearModules += clearControl;
        }

        private void listViewPlans_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            ViewSelectedPlan();
        }

        /// <summary>
        /// Converts the selected drawing to a PDF in the temp folder, first checking that both
        /// configured folders exist.
        /// </summary>
        private void ViewSelectedPlan()
        {
            if (listViewPlans.SelectedItems.Count == 0)
            {
                return;
            }

            if (!Directory.Exists(SystemSettings.TempPath) || !Directory.Exists(SystemSettings.DrawingPath))
            {
                if (DialogResult.Yes == MessageBox.Show(
                    "This feature requires the temporary directory and drawing path to point to a valid location, as the Auto CAD PDF will be stored here.\n" +
                    "Would you like to setup the application path now?",
                    "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error))
                {
                    var form = new FormSettingsApplicationFolder();
                    // When the settings dialog returns OK, conversion goes ahead with the current
                    // settings; any other result cancels the view.
                    if (DialogResult.OK != form.ShowDialog())
                    {
                        return;
                    }
                }
                else
                {
                    return;
                }
            }

            var drawing = (Drawing) listViewPlans.SelectedItems[0].Tag;
            string fileName = Path.Combine(SystemSettings.DrawingPath, drawing.Filename);
            if (Path.IsPathRooted(drawing.Filename))
            {
                fileName = drawing.Filename;
            }
            // The PDF is named after the drawing's file name without its extension, so "site.dwg"
            // becomes "site.pdf" in TempPath.
            string outFile = Path.Combine(SystemSettings.TempPath,
                                          Path.GetFileNameWithoutExtension(drawing.Filename) + ".pdf");

            Utilities.DWGToPDF(fileName, outFile);
        }

        private void contextMenuStripPlans_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // With no selection, View is hidden and the actions that need a selected item are
            // disabled.
            if (listViewPlans.SelectedItems.Count <= 0)
            {
                viewPlanToolStripMenuItem.Visible = false;
                ToolStripMenuItemEdit.Enabled = false;
                ToolStripMenuItemDelete.Enabled = false;
                renameFileToolStripMenuItem.Enabled = false;
            }
            else
            {
                viewPlanToolStripMenuItem.Visible = true;
                ToolStripMenuItemEdit.Enabled = ToolStripMenuItemNew.Enabled;
                ToolStripMenuItemDelete.Enabled = ToolStripMenuItemNew.Enabled;
                renameFileToolStripMenuItem.Enabled = ToolStripMenuItemNew.Enabled;
            }
        }

        private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
        {
            var form = new FormPlans_Modify();
            // A null drawing in Create mode opens an empty form; subscribing LoadFormData lets the
            // dialog refresh this list after a save.
            form.LoadFormData(null, PropertyCode, Utilities.EditMode.Create);
            form.UpdateParentControl += LoadFormData;
            form.Location = PointToScreen(Location);
            form.ShowDialog();
        }

        private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
        {
            if (listViewPlans.SelectedItems.Count == 0)
            {
                return;
            }

            var schedule = (Drawing) listViewPlans.SelectedItems[0].Tag;
            var form = new FormPlans_Modify();
            form.LoadFormData(schedule, PropertyCode, Utilities.EditMode.Update);
            form.UpdateParentControl += LoadFormData;
            form.Location = PointToScreen(Location);
            form.ShowDialog();
        }

        /// <summary>
        /// Asks for confirmation, deletes the record by its DrawingCode, then reloads the list for
        /// the same property.
        /// </summary>
        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            if (listViewPlans.SelectedItems.Count == 0)
            {
                return;
            }

            var schedule = (Drawing) listViewPlans.SelectedItems[0].Tag;

            if (DialogResult.No ==
                MessageBox.Show("Are you sure you want to delete the selected drawing with description \"" +
                                schedule.Description + "\" ?", "Confirm Delete", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question))
            {
                return;
            }

            var dao = new DrawingDao();
            dao.DeleteDrawing(schedule.DrawingCode);

            LoadFormData(PropertyCode);
        }

        /// <summary>
        /// Resolves the full path the same way as LoadFormData, lets FormRenameFile work on it with
        /// a new SQL connection, and reloads the list once the dialog closes, whatever its result.
        /// </summary>
        private void renameFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (listViewPlans.SelectedItems.Count == 0)
            {
                return;
            }

            var schedule = (Drawing) listViewPlans.SelectedItems[0].Tag;
            string fileName = Path.Combine(SystemSettings.DrawingPath, schedule.Filename);
            if (Path.IsPathRooted(schedule.Filename))
            {
                fileName = schedule.Filename;
            }
            SQLServer sqlServer = Utilities.CreateSqlServer();

            var form = new FormRenameFile();
            form.LoadFormData(sqlServer, FormRenameFile.ProgramSection.Drawings, fileName, true);
            form.Location = PointToScreen(Location);
            form.ShowDialog();
            LoadFormData(PropertyCode);
        }

        private void viewPlanToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ViewSelectedPlan();
        }

        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Utilities.ShowHelp("UserControlPlans");
        }

        /// <summary>
        /// Removes the handlers added in Load so the parent's events stop calling into this control
        /// once its handle is gone.
        /// </summary>
        protected override void OnHandleDestroyed(EventArgs e)
        {
            var form = (PropertyAssets) ParentForm;
            form.UpdateModules -= updateControl;
            form.ClearModules -= clearControl;
            base.OnHandleDestroyed(e);
        }
    }
}
