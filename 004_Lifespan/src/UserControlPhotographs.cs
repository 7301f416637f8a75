/*
 * Lists the photograph records of one property in a list view, shows in red any record whose file
 * cannot be found, and previews the highlighted one in a picture box. The parent PropertyAssets
 * form drives the control through its UpdateModules and ClearModules events, and both handlers
 * move onto the UI thread before they touch the list. LoadFormData stores the property code, and
 * New, Edit and Delete reuse it to reload the list once they finish. New copies the chosen file
 * into the photograph folder before it creates the record. Edits go through a generic editor
 * dialog. View opens images in FormViewPhotograph and other files in their own program.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The photographs of the selected property ([Surveys - Photographs], files in the photograph
	/// folder): the list, a preview of the highlighted one, new (a picture file copied into the
	/// folder), edit of its details, delete and open in the viewer of the system.
	/// </summary>
	public class UserControlPhotographs : UserControl
	{
		/// <summary>
		/// These delegates let updateControl and clearControl call themselves again on the
		/// control's own thread when an event arrives from another thread.
		/// </summary>
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		/// <summary>
		/// Set by each LoadFormData call; New stamps it on the new record, and every action passes
		/// it back to LoadFormData to reload the list.
		/// </summary>
		private int propertyCode;

		private SplitContainer splitContainerPhotographs;
		private ListView listViewPhotographs;
		private PictureBox pictureBoxPhotograph;
		private ContextMenuStrip contextMenuStripPhotographs;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;
		private ToolStripMenuItem toolStripMenuItemView;

		public UserControlPhotographs()
		{
			InitializeComponent();
		}

		/// <summary>
		/// The cast throws if the control sits on any form other than PropertyAssets.
		/// </summary>
		private void UserControlPhotographs_Load(object sender, EventArgs e)
		{
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			// When called from another thread, the same call is sent to the UI thread and this one
			// returns, so the list is only changed on that thread.
			if (InvokeRequired)
			{
				Invoke(new updateCall(updateControl), new object[] { PropertyCode });
				return;
			}
			LoadFormData(PropertyCode);
		}

		public void clearControl()
		{
			if (InvokeRequired)
			{
				Invoke(new clearCall(clearControl));
				return;
			}
			listViewPhotographs.Items.Clear();
			ShowPicture(null);
			// The control stays greyed out until LoadFormData enables it again for the next
			// property.
			Enabled = false;
		}

		/// <summary>
		/// A file name stored as a rooted path is used as it is, while a bare name such as
		/// front.jpg resolves to SystemSettings.PhotoPath combined with front.jpg.
		/// </summary>
		private static string FilePath(Photograph photograph)
		{
			return Path.IsPathRooted(photograph.Filename) ? photograph.Filename : Path.Combine(SystemSettings.PhotoPath, photograph.Filename);
		}

		private void LoadFormData(int PropertyCode)
		{
			// Clearing first also disposes the previous preview image; Enabled is turned back on
			// before the query, so a failed load leaves an enabled, empty list.
			clearControl();
			propertyCode = PropertyCode;
			Enabled = true;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				foreach (Photograph photograph in new PhotographDao().SelectMultiplePhotograph(PropertyCode, server))
				{
					ListViewItem item = new ListViewItem(photograph.Description);
					item.SubItems.Add(photograph.Filename);
					item.SubItems.Add(ConvertAdapter.BooleanToYesNo(photograph.MainPhotograph));
					item.SubItems.Add(photograph.SurveyDate.HasValue ? photograph.SurveyDate.Value.ToString("dd/MM/yyyy") : string.Empty);
					// The row is still listed, and can be edited or deleted, when its file is
					// missing at the resolved path.
					if (!File.Exists(FilePath(photograph))) item.ForeColor = Color.Red;
					// The Photograph object is kept in Tag, so Selected can return it without
					// another query.
					item.Tag = photograph;
					listViewPhotographs.Items.Add(item);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Photographs.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private Photograph Selected
		{
			// MultiSelect is off, so at most one item is selected; the result is null when nothing
			// is selected.
			get { return listViewPhotographs.SelectedItems.Count == 0 ? null : (Photograph)listViewPhotographs.SelectedItems[0].Tag; }
		}

		private void ShowPicture(Photograph photograph)
		{
			// The old bitmap is disposed before it is replaced, so changing the selection does not
			// keep earlier images alive.
			if (pictureBoxPhotograph.Image != null) pictureBoxPhotograph.Image.Dispose();
			pictureBoxPhotograph.Image = null;
			// A null photograph, a missing file or a file name that is not an image leaves the
			// preview blank.
			if (photograph == null || !File.Exists(FilePath(photograph)) || !Utilities.IsImageFile(photograph.Filename)) return;
			// Read through a copy so the file is not held open.
			using (Image image = Image.FromFile(FilePath(photograph))) pictureBoxPhotograph.Image = new Bitmap(image);
		}

		private void listViewPhotographs_SelectedIndexChanged(object sender, EventArgs e)
		{
			ShowPicture(Selected);
		}

		private void contextMenuStripPhotographs_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// New, Edit and Delete need a ModulesPhotos value of exactly 1, while View only needs
			// a selection.
			bool canEdit = SystemSettings.CurrentUser.ModulesPhotos == 1;
			toolStripMenuItemNew.Enabled = canEdit;
			toolStripMenuItemEdit.Enabled = canEdit && Selected != null;
			toolStripMenuItemDelete.Enabled = canEdit && Selected != null;
			toolStripMenuItemView.Enabled = Selected != null;
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			OpenFileDialog dialog = new OpenFileDialog { Filter = "Pictures|*.jpg;*.jpeg;*.png;*.bmp;*.gif|All files|*.*" };
			if (dialog.ShowDialog() != DialogResult.OK) return;
			// Only the bare file name is stored, so the file must end up in the photograph folder
			// under that name. The description defaults to the name without its extension, and the
			// survey date defaults to today.
			Photograph photograph = new Photograph { PropertyCode = propertyCode, Filename = Path.GetFileName(dialog.FileName),
				Description = Path.GetFileNameWithoutExtension(dialog.FileName), SurveyorName = string.Empty, SurveyDate = DateTime.Today, Updated = true };
			// If the editor is cancelled, the method returns before any file is copied or any
			// record is written.
			if (!Edit(photograph, "New Photograph")) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				PhotographDao dao = new PhotographDao();
				// Every new file goes into the same folder, so the name is checked against all
				// held photographs. Returning here still disposes the server in finally, but it
				// skips the reload.
				if (!dao.IsUniquePhotographFilename(photograph.Filename, server))
				{
					MessageBox.Show("A photograph with this file name is already held, please rename the file.", "Duplicate File Name", MessageBoxButtons.OK, MessageBoxIcon.Hand);
					return;
				}
				// The copy runs before the insert, so if File.Copy throws, for example because a
				// file of that name is already in the folder, no record is created.
				File.Copy(dialog.FileName, FilePath(photograph));
				dao.CreatePhotograph(photograph, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to add the Photograph.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// The list is reloaded even after a failure, so it shows what the database holds.
			LoadFormData(propertyCode);
		}

		private bool Edit(Photograph photograph, string title)
		{
			FormTransferObject_Modify frm = new FormTransferObject_Modify();
			frm.LoadFormData(title, photograph, "Description", "MainPhotograph", "Portrait", "SurveyorName", "SurveyDate");
			// Returns true only when the dialog closes with OK; the callers then save the same
			// Photograph object they passed in.
			return frm.ShowDialog() == DialogResult.OK;
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			Photograph photograph = Selected;
			// A missing selection, a user without photo rights or a cancelled editor each return
			// without a database call.
			if (photograph == null || SystemSettings.CurrentUser.ModulesPhotos != 1 || !Edit(photograph, "Edit Photograph")) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new PhotographDao().UpdatePhotograph(photograph, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Photograph.", ex);
			}
			finally
			{
				server.Dispose();
			}
			LoadFormData(propertyCode);
		}

		/// <summary>
		/// Removes the record; the file stays in the photograph folder.
		/// </summary>
		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			Photograph photograph = Selected;
			if (photograph == null) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new PhotographDao().DeletePhotograph(photograph.PhotographCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the Photograph.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// The list is reloaded after a failed delete as well, so the row stays listed if the
			// record could not be removed.
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemView_Click(object sender, EventArgs e)
		{
			// A double-click on the list also arrives here, whether or not an item is selected.
			if (Selected == null) return;
			// Images open in the built-in viewer, as the fire attachments do; other files go to their program.
			if (Utilities.IsImageFile(Selected.Filename))
			{
				FormViewPhotograph frm = new FormViewPhotograph();
				frm.LoadFormData(FilePath(Selected));
				frm.ShowDialog();
			}
			else
				Utilities.OpenInProgram(FilePath(Selected));
		}

		private void InitializeComponent()
		{
			this.splitContainerPhotographs = new SplitContainer();
			this.listViewPhotographs = new ListView();
			this.pictureBoxPhotograph = new PictureBox();
			this.contextMenuStripPhotographs = new ContextMenuStrip();
			this.toolStripMenuItemNew = new ToolStripMenuItem("New...");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.toolStripMenuItemView = new ToolStripMenuItem("View");
			this.SuspendLayout();
			this.contextMenuStripPhotographs.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete, this.toolStripMenuItemView });
			this.contextMenuStripPhotographs.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripPhotographs_Opening);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.toolStripMenuItemView.Click += new EventHandler(this.toolStripMenuItemView_Click);
			this.listViewPhotographs.Dock = DockStyle.Fill;
			this.listViewPhotographs.View = View.Details;
			this.listViewPhotographs.FullRowSelect = true;
			this.listViewPhotographs.MultiSelect = false;
			foreach (string column in new string[] { "Description", "File", "Main", "Date" })
				this.listViewPhotographs.Columns.Add(column, 150);
			this.listViewPhotographs.ContextMenuStrip = this.contextMenuStripPhotographs;
			this.listViewPhotographs.SelectedIndexChanged += new EventHandler(this.listViewPhotographs_SelectedIndexChanged);
			this.listViewPhotographs.DoubleClick += new EventHandler(this.toolStripMenuItemView_Click);
			this.pictureBoxPhotograph.Dock = DockStyle.Fill;
			this.pictureBoxPhotograph.SizeMode = PictureBoxSizeMode.Zoom;
			this.splitContainerPhotographs.Dock = DockStyle.Fill;
			this.splitContainerPhotographs.Panel1.Controls.Add(this.listViewPhotographs);
			this.splitContainerPhotographs.Panel2.Controls.Add(this.pictureBoxPhotograph);
			this.Controls.Add(this.splitContainerPhotographs);
			this.ContextMenuStrip = this.contextMenuStripPhotographs;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlPhotographs_Load);
			this.ResumeLayout(false);
		}
	}
}
