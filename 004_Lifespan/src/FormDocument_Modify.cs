/*
 * A dialog for creating or editing a document attachment tied to a property code. It records a
 * description, a file type, a path or web address, and a specialist survey type. The caller must
 * call LoadFormData before showing the form. Load checks the document folder and fills the
 * lookups, and Shown fills the controls and snapshots them as a baseline in InitialDocument. Ok
 * validates the input, may rename the file, rejects duplicate descriptions, saves through
 * DocumentDao, raises UpdateParentControl and closes. Any other close compares CurrentDocument
 * with the baseline and asks before discarding changes.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using Lifespan;
using Lifespan.Common;
using Lifespan.Properties;

namespace Lifespan
{
	public class FormDocument_Modify : Form
	{
		/// <summary>
		/// Set by Form_Close and by a successful save so that Form_Closing skips the
		/// unsaved-changes prompt; it is never reset to false.
		/// </summary>
		private bool ForceClosing = false;
		private int PropertyCode = 0;
		/// <summary>
		/// Create seeds the property code in Form_Shown; any other value loads the record. In
		/// buttonOk_Click only Update calls UpdateDocument, and every other value calls
		/// CreateDocument.
		/// </summary>
		private Lifespan.Core.Utilities.EditMode editmode;
		private int DocumentCode = 0;

		public delegate void UpdateHandler(int PropertyCode);
		/// <summary>
		/// Raised with PropertyCode only after a successful save. It is invoked directly, so a
		/// handler must be attached before Ok is pressed.
		/// </summary>
		public event UpdateHandler UpdateParentControl;
        private Validator validator = new Validator();

		// parameters pertaining to the currently loaded and saved details
		private Document InitialDocument = new Document();
		/// <summary>
		/// On edit this is replaced by the object returned from SelectDocument. InitialDocument is
		/// a clone of it taken at the end of Form_Shown, and Form_Closing compares the two with
		/// Equals.
		/// </summary>
		private Document CurrentDocument = new Document();

		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanelDocument;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonOk;
		private System.Windows.Forms.Label labelDescription;
		private System.Windows.Forms.Label labelSpecialistSurveyType;
		private System.Windows.Forms.Label labelFileType;
		private System.Windows.Forms.Label labelFilePath;
		private System.Windows.Forms.ComboBox FileType;
		private System.Windows.Forms.ComboBox SpecialistCode;
		private System.Windows.Forms.Button buttonFilename;
		private System.Windows.Forms.TextBox Description;
		private System.Windows.Forms.TextBox Filename;

		public FormDocument_Modify()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Form_Shown reads these fields, so they must be set before the form is shown.
		/// </summary>
		public void LoadFormData(int PropertyCode, int DocumentCodeIn, Lifespan.Core.Utilities.EditMode editmodeIn)
		{
			this.PropertyCode = PropertyCode;
			DocumentCode = DocumentCodeIn;
			editmode = editmodeIn;
		}

		/// <summary>
		/// Handles anything that needs to be initialized on form load.
		/// </summary>
		public void Form_Load(object sender, System.EventArgs e)
		{
			try
			{
				// check that the application folder is valid (as this forms depends upon it)
				if (!Directory.Exists(SystemSettings.DocumentPath))
				{
					// If the user declines, or cancels the folder settings dialog, the form
					// force-closes. If that dialog returns OK, loading continues without checking
					// the folder again.
					if (DialogResult.Yes == MessageBox.Show(	"This feature requires the document path to point to a valid location.\nWould you like to setup the application path now?",
																"Invalid temporary directory",
																MessageBoxButtons.YesNo,
																MessageBoxIcon.Error))
					{
						FormSettingsApplicationFolder frmSettingsApplicationFolder = new FormSettingsApplicationFolder();
						if (DialogResult.OK != frmSettingsApplicationFolder.ShowDialog())
						{
							Form_Close();
							return;
						}
					}
					else
					{
						Form_Close();
						return;
					}
				}

				// populate lookups
				SpecialistSurveyDao specialistSurveyDao = new SpecialistSurveyDao();
				Utilities.PopulateComboboxFromArrayList(SpecialistCode, specialistSurveyDao.SelectMultipleLookupSpecialist(), "Specialist", "SpecialistCode");

				// add validator controls
				this.validator.Add(this.Description, Validator.InputType.FreeText, "Description", 255);
				this.validator.Add(this.FileType, Validator.InputType.FreeText, "File Type");
				this.validator.Add(this.Filename, Validator.InputType.FreeText, "Path");

				// Item order matters: other methods test SelectedIndex, with 0 as "Existing File"
				// and 1 as "Web Page".
				ArrayList FileTypeArrayList = new ArrayList();
				FileTypeArrayList.Add("Existing File");
				FileTypeArrayList.Add("Web Page");
				Utilities.PopulateComboboxFromArrayList(FileType, FileTypeArrayList);

				// default 
				FileType.SelectedIndex = 0;
			}
			catch (Exception Ex)
			{
				Utilities.HandleException("Unable to initialise Document.", Ex);
				// Form_Close bypasses the unsaved-changes check, which has no baseline yet.
				Form_Close();
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		/// <summary>
		/// Anything that needs to happen once the form is loaded (this is so we can show the form and then process the SQL)
		/// </summary>
		private void Form_Shown(object sender, System.EventArgs e)
		{
			DocumentDao ad = new DocumentDao();
			try
			{
				Cursor.Current = Cursors.WaitCursor;

				if (editmode == Lifespan.Core.Utilities.EditMode.Create)
				{
					// A small workaround
					// Because we want to autopopulate the new attachment with the currently active property code, we need to
					// specify this in the CurrentDocument under a create/new scenario.
					this.Text = "New Document";
					// On create no record is loaded, so this property code is the only preset
					// field.
					CurrentDocument.PropertyCode = this.PropertyCode;
				}
				else
				{
					this.Text = "Edit Document";
					CurrentDocument = ad.SelectDocument(this.DocumentCode);
					if (CurrentDocument == null)
						throw new Exception("The database unexpectedly returned no results!");

					Description.Text = CurrentDocument.Description;
					// FileType is a DropDownList, so setting Text selects the item whose text
					// matches the stored value.
					FileType.Text = CurrentDocument.FileType;
					Filename.Text = CurrentDocument.Filename;
					SpecialistCode.SelectedValue = CurrentDocument.SpecialistCode;
				}

				// save form data so we can skip all the checks for changes etc later if no changes have been made.
				SaveFormData();
				// A clone keeps the baseline apart from later SaveFormData writes to
				// CurrentDocument.
				InitialDocument = (Document) CurrentDocument.Clone();
			}
			catch (Exception Ex)
			{
				Utilities.HandleException("Unable to retrieve Document Code '" + DocumentCode + "'", Ex);
				Form_Close();
				return;
			}
			finally
			{
				Cursor.Current = Cursors.Default; 
			}
		}

		/// <summary>
		/// Save all relevent controls to the object CurrentDocument
		/// </summary>
		public void SaveFormData()
		{
			CurrentDocument.Filename = Filename.Text;
			CurrentDocument.FileType = FileType.Text;
			CurrentDocument.Description = Description.Text;
			CurrentDocument.SpecialistCode = ConvertAdapter.ToInt32(SpecialistCode.SelectedValue);
		}

		/// <summary>
		/// Ensure the inputted data is of correct type and required fields have been entered.
		/// </summary>
		/// <returns>True if data is valid, false if validation failed</returns>
		public bool ValidateFormData()
		{
			bool valid = true;

			// The URL check below can only turn this result to false, never back to true.
			valid = this.validator.ValidateControls();

			// if we've got a web page, need to check for valid URL
			//	- minimum length of 4
			//	- contains http://, https://, ftp:// or www.
			if (FileType.SelectedIndex == 1)
			{
				bool validurl = true;
				string w = Filename.Text;
				// check for nonsense
				if (w.Length < 4)
					validurl = false;
				else
				{
					if (w.Contains("http://") || w.Contains("https://") || w.Contains("ftp://") || w.Contains("www."))
						validurl = true; 
					else
						validurl = false;
				}

				if (validurl != true)
				{
					MessageBox.Show("Incorrect website address", "Data validation error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
					valid = false;
				}
			}

			return valid;
		}

		/// <summary>
		/// Close the form without warning for unsaved changes.
		/// </summary>
		public void Form_Close()
		{ 
			ForceClosing = true;
			Close();
		}
		
		/// <summary>
		/// Occurs when closing the current Document, things that are completed:
		/// 1) Check for unsaved changes
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public void Form_Closing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			// close the form without checks if clicked cancel
			if (ForceClosing == true)
				return;

			// Copies the controls into CurrentDocument first, so the comparison sees the user's
			// latest edits.
			SaveFormData();

			// check for unsaved changes and prompt user
			if (false == (CurrentDocument.Equals(InitialDocument)))
				if (DialogResult.No == MessageBox.Show("Closing without saving means that you will lose your changes, continue?", "Unsaved changes detected", MessageBoxButtons.YesNo, MessageBoxIcon.Warning))
					e.Cancel = true;
		}

		/// <summary>
		/// Handle the (?) being clicked
		/// </summary>
		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			Utilities.ShowHelp("FormDocument_Modify");
		}
		
		/// <summary>
		/// Handle F1 help being requested (context sensitive)
		/// </summary>
		public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Utilities.ShowHelp("FormDocument_Modify");
		}
		
		private void buttonOk_Click(object sender, System.EventArgs e)
		{
			// check validity of the inputted data beforehand.
			if (false == this.ValidateFormData())
				return;

			// Runs only after validation has passed, so CurrentDocument holds input that passed
			// the checks.
			SaveFormData();
			DocumentDao ad = new DocumentDao();
			try
			{
				this.Cursor = Cursors.WaitCursor;

				SQLServer DbCon = Utilities.CreateSqlServer();
				DocumentDao doc = new DocumentDao();

				// now ask user to rename file, if this is an existing file and the filename has changed.
				if ((FileType.SelectedIndex == 0) && (InitialDocument.Filename != CurrentDocument.Filename))
				{
					FormRenameFile frmrename = new FormRenameFile();
					frmrename.LoadFormData(DbCon, FormRenameFile.ProgramSection.Documents, CurrentDocument.Filename, false);
					FormRenameFile.RenameFiles FileObj;
					FileObj = frmrename.ValidateFilename();
					if (FileObj.Successful == false)
						return;
					CurrentDocument.Filename = FileObj.RenamedTo;
				}

				// The check runs only when the description has changed, so an edit that keeps its
				// own description is not reported as a duplicate.
				if ((CurrentDocument.Description != InitialDocument.Description) && ad.DocumentDescriptionExists(CurrentDocument))
				{
					MessageBox.Show("An attachment with this description already exists for this property code, please reword your description.", "Duplicate description found", MessageBoxButtons.OK, MessageBoxIcon.Information);
					return;
				}

				if (editmode == Lifespan.Core.Utilities.EditMode.Update)
					doc.UpdateDocument(CurrentDocument, DbCon);
				else
					doc.CreateDocument(CurrentDocument, DbCon);

				// ForceClosing is set before Close so that Form_Closing does not compare against
				// the now-stale baseline and prompt again.
				UpdateParentControl(PropertyCode);
				ForceClosing = true;
				Close();
			}
			catch (Exception Ex)
			{
				// The form stays open so the user can retry. The message uses the edit mode name,
				// for example "Unable to Create Attachment.".
				Utilities.HandleException("Unable to " + editmode.ToString() + " Attachment.", Ex);
				return;
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void buttonCancel_Click(object sender, System.EventArgs e)
		{
			Form_Close();
		}

		/// <summary>
		/// Bring up the open file dialog to allow the user to browse for files
		/// </summary>
		private void buttonFileDialog_Click(object sender, System.EventArgs e)
		{
			// Only a single file that already exists can be chosen, and its full path replaces the
			// Path text.
			OpenFileDialog dlgOpenFile = new OpenFileDialog();
			dlgOpenFile.Filter = "All Files|*.*";
			dlgOpenFile.CheckFileExists = true;
			dlgOpenFile.CheckPathExists = true;
			dlgOpenFile.Multiselect = false;

			if (DialogResult.OK == dlgOpenFile.ShowDialog())
				Filename.Text = dlgOpenFile.FileName;
		}

		private void FileType_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Browsing makes sense only for "Existing File"; for "Web Page" the address is typed
			// into Path.
			if (FileType.SelectedIndex == 0)
				buttonFilename.Enabled = true;
			else
				buttonFilename.Enabled = false;
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(FormDocument_Modify));
			this.tableLayoutPanelDocument = new System.Windows.Forms.TableLayoutPanel();
			this.Filename = new System.Windows.Forms.TextBox();
			this.labelDescription = new System.Windows.Forms.Label();
			this.labelFilePath = new System.Windows.Forms.Label();
			this.FileType = new System.Windows.Forms.ComboBox();
			this.SpecialistCode = new System.Windows.Forms.ComboBox();
			this.labelSpecialistSurveyType = new System.Windows.Forms.Label();
			this.Description = new System.Windows.Forms.TextBox();
			this.buttonFilename = new System.Windows.Forms.Button();
			this.labelFileType = new System.Windows.Forms.Label();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonOk = new System.Windows.Forms.Button();
			this.tableLayoutPanelDocument.SuspendLayout();
			this.SuspendLayout();
			// 
			// tableLayoutPanelDocument
			// 
			this.tableLayoutPanelDocument.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.tableLayoutPanelDocument.ColumnCount = 3;
			this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.51284F));
			this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 69.48717F));
			this.tableLayoutPanelDocument.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tableLayoutPanelDocument.Controls.Add(this.Filename, 1, 2);
			this.tableLayoutPanelDocument.Controls.Add(this.labelDescription, 0, 0);
			this.tableLayoutPanelDocument.Controls.Add(this.labelFilePath, 0, 2);
			this.tableLayoutPanelDocument.Controls.Add(this.FileType, 1, 1);
			this.tableLayoutPanelDocument.Controls.Add(this.SpecialistCode, 1, 3);
			this.tableLayoutPanelDocument.Controls.Add(this.labelSpecialistSurveyType, 0, 3);
			this.tableLayoutPanelDocument.Controls.Add(this.Description, 1, 0);
			this.tableLayoutPanelDocument.Controls.Add(this.buttonFilename, 2, 2);
			this.tableLayoutPanelDocument.Controls.Add(this.labelFileType, 0, 1);
			this.tableLayoutPanelDocument.Location = new System.Drawing.Point(12, 8);
			this.tableLayoutPanelDocument.Name = "tableLayoutPanelDocument";
			this.tableLayoutPanelDocument.RowCount = 4;
			this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25F));
			this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27F));
			this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26F));
			this.tableLayoutPanelDocument.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
			this.tableLayoutPanelDocument.Size = new System.Drawing.Size(298, 110);
			this.tableLayoutPanelDocument.TabIndex = 0;
			// 
			// Filename
			// 
			this.Filename.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.Filename.Location = new System.Drawing.Point(77, 55);
			this.Filename.Name = "Filename";
			this.Filename.Size = new System.Drawing.Size(163, 20);
			this.Filename.TabIndex = 2;
			// 
			// labelDescription
			// 
			this.labelDescription.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelDescription.AutoSize = true;
			this.labelDescription.Location = new System.Drawing.Point(3, 6);
			this.labelDescription.Name = "labelDescription";
			this.labelDescription.Size = new System.Drawing.Size(60, 13);
			this.labelDescription.TabIndex = 0;
			this.labelDescription.Text = "Description";
			// 
			// labelFilePath
			// 
			this.labelFilePath.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelFilePath.AutoSize = true;
			this.labelFilePath.Location = new System.Drawing.Point(3, 58);
			this.labelFilePath.Name = "labelFilePath";
			this.labelFilePath.Size = new System.Drawing.Size(29, 13);
			this.labelFilePath.TabIndex = 3;
			this.labelFilePath.Text = "Path";
			// 
			// FileType
			// 
			this.tableLayoutPanelDocument.SetColumnSpan(this.FileType, 2);
			this.FileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.FileType.FormattingEnabled = true;
			this.FileType.Location = new System.Drawing.Point(77, 28);
			this.FileType.Name = "FileType";
			this.FileType.Size = new System.Drawing.Size(218, 21);
			this.FileType.TabIndex = 1;
			this.FileType.SelectedIndexChanged += new System.EventHandler(this.FileType_SelectedIndexChanged);
			// 
			// SpecialistCode
			// 
			this.tableLayoutPanelDocument.SetColumnSpan(this.SpecialistCode, 2);
			this.SpecialistCode.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SpecialistCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.SpecialistCode.FormattingEnabled = true;
			this.SpecialistCode.Location = new System.Drawing.Point(77, 81);
			this.SpecialistCode.Name = "SpecialistCode";
			this.SpecialistCode.Size = new System.Drawing.Size(218, 21);
			this.SpecialistCode.TabIndex = 4;
			// 
			// labelSpecialistSurveyType
			// 
			this.labelSpecialistSurveyType.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelSpecialistSurveyType.AutoSize = true;
			this.labelSpecialistSurveyType.Location = new System.Drawing.Point(3, 81);
			this.labelSpecialistSurveyType.Name = "labelSpecialistSurveyType";
			this.labelSpecialistSurveyType.Size = new System.Drawing.Size(67, 26);
			this.labelSpecialistSurveyType.TabIndex = 2;
			this.labelSpecialistSurveyType.Text = "Specialist Survey Type";
			// 
			// Description
			// 
			this.Description.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.tableLayoutPanelDocument.SetColumnSpan(this.Description, 2);
			this.Description.Location = new System.Drawing.Point(77, 3);
			this.Description.Name = "Description";
			this.Description.Size = new System.Drawing.Size(218, 20);
			this.Description.TabIndex = 0;
			// 
			// buttonFilename
			// 
			this.buttonFilename.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonFilename.AutoSize = true;
			this.buttonFilename.Location = new System.Drawing.Point(245, 53);
			this.buttonFilename.Margin = new System.Windows.Forms.Padding(1);
			this.buttonFilename.Name = "buttonFilename";
			this.buttonFilename.Size = new System.Drawing.Size(52, 23);
			this.buttonFilename.TabIndex = 3;
			this.buttonFilename.Text = "Browse";
			this.buttonFilename.UseVisualStyleBackColor = true;
			this.buttonFilename.Click += new System.EventHandler(this.buttonFileDialog_Click);
			// 
			// labelFileType
			// 
			this.labelFileType.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.labelFileType.AutoSize = true;
			this.labelFileType.Location = new System.Drawing.Point(3, 32);
			this.labelFileType.Name = "labelFileType";
			this.labelFileType.Size = new System.Drawing.Size(50, 13);
			this.labelFileType.TabIndex = 1;
			this.labelFileType.Text = "File Type";
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonCancel.Location = new System.Drawing.Point(235, 135);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.Size = new System.Drawing.Size(75, 25);
			this.buttonCancel.TabIndex = 2;
			this.buttonCancel.Text = "&Cancel";
			this.buttonCancel.UseVisualStyleBackColor = true;
			this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
			// 
			// buttonOk
			// 
			this.buttonOk.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonOk.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.buttonOk.Location = new System.Drawing.Point(154, 135);
			this.buttonOk.Name = "buttonOk";
			this.buttonOk.Size = new System.Drawing.Size(75, 25);
			this.buttonOk.TabIndex = 1;
			this.buttonOk.Text = "&Ok";
			this.buttonOk.UseVisualStyleBackColor = true;
			this.buttonOk.Click += new System.EventHandler(this.buttonOk_Click);
			// 
			// FormDocument_Modify
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(322, 172);
			this.Controls.Add(this.buttonCancel);
			this.Controls.Add(this.buttonOk);
			this.Controls.Add(this.tableLayoutPanelDocument);
			this.HelpButton = true;
			this.Icon = Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(330, 201);
			this.Name = "FormDocument_Modify";
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Closing);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
			this.Load += new System.EventHandler(this.Form_Load);
			this.tableLayoutPanelDocument.ResumeLayout(false);
			this.tableLayoutPanelDocument.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion 

    }
}
