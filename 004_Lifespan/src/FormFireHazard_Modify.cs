/*
 * A dialog for creating or editing one fire hazard description. The caller hands over the record
 * with LoadFormData before showing the form. Form_Shown then picks create or update mode,
 * depending on whether the description is empty, and keeps a clone as the working copy. Ok
 * validates the text box, rejects duplicates through a FireDAO lookup, saves the record, raises
 * UpdateParentControl and closes. Form_Closing warns about unsaved edits unless Ok or Cancel has
 * already set ForceClosing.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Transfer_Objects;
using Lifespan.Data_Access_Objects;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Summary description for FormFireHazard_Modify `.
	/// </summary>
	public class FormFireHazard_Modify : System.Windows.Forms.Form
	{
		// Default class entries
		private Utilities.EditMode editmode;
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Set only by a successful Ok and by Cancel, so Form_Closing skips its unsaved-changes
		/// prompt for those two paths.
		/// </summary>
		private bool ForceClosing = false;
		public delegate void UpdateHandler();

		/// <summary>
		/// Ok_Click invokes this without a null check, so the caller must subscribe before the user
		/// can save.
		/// </summary>
		public event UpdateHandler UpdateParentControl;

		// Category entries
		private FireDescription CurrentDescription = new FireDescription();
		/// <summary>
		/// Holds the caller's own object, not a copy. It is the baseline for change detection and
		/// for deciding whether an update needs a duplicate lookup.
		/// </summary>
		private FireDescription InitialDescription = new FireDescription();
		
		// Controls
		private Validator validator = new Validator();

		//============================================================
		// Form control events handled here - all defers to class
		//============================================================
		private System.Windows.Forms.Button Cancel;
		private System.Windows.Forms.Button Ok;
		private TextBox txtHazard;
		private Label lblHazardType;

		//============================================================
		// Constructor with category entry translation
		//============================================================
		public FormFireHazard_Modify()
		{
			// Required for Windows Form Designer support
			InitializeComponent();
		}

		void FormFireHazard_Modify_Load(object sender, System.EventArgs e)
		{

			// Registered on Load, so the validator's check in Ok_Click covers this text box.
			validator.Add(this.txtHazard, Validator.InputType.FreeText, "Hazard Description", 500);
		}


		public void LoadFormData(FireDescription descriptionIn)
		{
			// Must run before the form is shown, because Form_Shown reads Description to choose
			// the mode.
			InitialDescription = descriptionIn;
		}

		//============================================================
		// Bring this form to the front of the screen
		//============================================================
		public void Form_Shown(object sender, System.EventArgs e)
		{
			// Set our title name
			if ( InitialDescription.Description == "" )
			{
				// An empty description means a new record. SaveFormData copies the still-empty
				// text box into the clone, so at the start both copies match and closing shows no
				// prompt.
				this.Text = "New Hazard Description";
				this.editmode = Utilities.EditMode.Create;
				this.CurrentDescription = (FireDescription)this.InitialDescription.Clone();
				this.SaveFormData();
			}

			else
			{
				this.Text = "Edit Hazard Description";
				this.editmode = Utilities.EditMode.Update;
				// The text box is filled before cloning, so the working copy starts equal to the
				// initial record.
				this.txtHazard.Text = this.InitialDescription.Description;
				this.CurrentDescription = (FireDescription)this.InitialDescription.Clone();
			}
		}

		//============================================================
		// Set parent form action description data
		//============================================================
		public void SaveFormData()
		{
			// Retrieve the action description fields
			CurrentDescription.Description = txtHazard.Text;
		}

		//============================================================
		// Save the action description
		//============================================================
		private void Ok_Click(object sender, System.EventArgs e)
		{
			// On a validation failure the form stays open with nothing saved.
			if (validator.ValidateControls() == false)
			{
				return;
			}

			// Retrieve the action description fields
			SaveFormData();

			// Save the description
			try
			{
				Cursor.Current = Cursors.WaitCursor;
				FireDAO fireDAO = new FireDAO();

				// Save new category
				if (editmode == Utilities.EditMode.Create)
				{
					// A nonzero code means a description with the same text and assessment type
					// already exists.
					if (fireDAO.SelectFireDescriptionCode(this.CurrentDescription.Description,
						this.CurrentDescription.AssessmentTypeCode, Utilities.CreateSqlServer()) != 0)
					{
						MessageBox.Show("Fire Hazard Description already exists, please try another.",
							"Duplicate Description", MessageBoxButtons.OK, MessageBoxIcon.Hand);
						return;
					}

					fireDAO.CreateFireDescription(this.CurrentDescription);
				}

				//	Update category
				else
				{
					// The lookup runs only when the text changed, so saving unchanged text does
					// not match its own row.
					if (string.Equals(this.InitialDescription.Description, this.CurrentDescription.Description) == false
						&& fireDAO.SelectFireDescriptionCode(this.CurrentDescription.Description,
						this.CurrentDescription.AssessmentTypeCode, Utilities.CreateSqlServer()) != 0)
					{
						MessageBox.Show("Fire Hazard Description already exists, please try another.",
							"Duplicate Description", MessageBoxButtons.OK, MessageBoxIcon.Hand);
						return;
					}

					fireDAO.UpdateFireDescription(this.CurrentDescription);
				}

				//	Refresh the view
				this.UpdateParentControl();
				// Set before Close so Form_Closing returns at once instead of comparing and
				// prompting.
				this.ForceClosing = true;
				this.Close();
			}
			catch (Exception ex)
			{
				// The enum value is inserted by name, for example "Unable to Create Fire Hazard
				// description."; the form stays open.
				Utilities.HandleException("Unable to "+this.editmode+" Fire Hazard description.", ex);
			}
			finally
			{
				// Runs after the duplicate-check returns too, so the wait cursor is always reset.
				Cursor.Current = Cursors.Default;
			}
		}

		//============================================================
		// Cancel changes
		//============================================================
		//  Handled by form
		private void Cancel_Click(object sender, System.EventArgs e)
		{
			this.ForceClosing = true;
			this.Close();
		}

		//============================================================
		// Form help functions
		//============================================================
		//  Handled by form automatically
		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			// The help button and F1 both open the same help topic.
			Utilities.ShowHelp("FormFire_Hazards");
		}
		//  Handled by F1 key
		public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Utilities.ShowHelp("FormFire_Hazards");
		}

		//============================================================
		// Cancel the edit
		//============================================================
		public void Form_Closing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			// Otherwise the text is copied into the working copy. Only if it differs from the
			// initial record and the user closed the window does a Yes/No prompt appear,
			// defaulting to No; answering No cancels the close.
			if ( this.ForceClosing )
			{
				return;
			}

			// Retrieve the action description fields
			this.SaveFormData();
			
			// Check if the user has made changes
			if ( CurrentDescription.Equals(InitialDescription) == false
				&& e.CloseReason == CloseReason.UserClosing
				&& MessageBox.Show( "Closing without saving means that you will lose any changes, continue?",
				"Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
				== DialogResult.No )
			{
				// User doesnt want to close, cancel
				e.Cancel = true;
			}
		}// Form_Closing

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		/// 
		protected override void Dispose(bool disposing)
		{
			// Managed components are released only on an explicit Dispose, not during
			// finalization.
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormFireHazard_Modify));
			this.Cancel = new System.Windows.Forms.Button();
			this.Ok = new System.Windows.Forms.Button();
			this.txtHazard = new System.Windows.Forms.TextBox();
			this.lblHazardType = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// Cancel
			// 
			this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.Cancel.Location = new System.Drawing.Point(378, 195);
			this.Cancel.Name = "Cancel";
			this.Cancel.Size = new System.Drawing.Size(61, 27);
			this.Cancel.TabIndex = 19;
			this.Cancel.Text = "Cancel";
			this.Cancel.UseVisualStyleBackColor = true;
			this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
			// 
			// Ok
			// 
			this.Ok.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.Ok.Location = new System.Drawing.Point(317, 195);
			this.Ok.Name = "Ok";
			this.Ok.Size = new System.Drawing.Size(55, 27);
			this.Ok.TabIndex = 18;
			this.Ok.Text = "Ok";
			this.Ok.UseVisualStyleBackColor = true;
			this.Ok.Click += new System.EventHandler(this.Ok_Click);
			// 
			// txtHazard
			// 
			this.txtHazard.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.txtHazard.Location = new System.Drawing.Point(115, 18);
			this.txtHazard.Multiline = true;
			this.txtHazard.Name = "txtHazard";
			this.txtHazard.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.txtHazard.Size = new System.Drawing.Size(324, 164);
			this.txtHazard.TabIndex = 16;
			// 
			// lblHazardType
			// 
			this.lblHazardType.AutoSize = true;
			this.lblHazardType.Location = new System.Drawing.Point(12, 21);
			this.lblHazardType.Name = "lblHazardType";
			this.lblHazardType.Size = new System.Drawing.Size(97, 13);
			this.lblHazardType.TabIndex = 17;
			this.lblHazardType.Text = "Hazard Description";
			// 
			// FormFireHazard_Modify
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(451, 230);
			this.Controls.Add(this.Cancel);
			this.Controls.Add(this.Ok);
			this.Controls.Add(this.txtHazard);
			this.Controls.Add(this.lblHazardType);
			this.HelpButton = true;
			this.Icon = Lifespan.Properties.Resources.LifespanHousing;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(352, 146);
			this.Name = "FormFireHazard_Modify";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Hazard";
			this.Load += new System.EventHandler(this.FormFireHazard_Modify_Load);
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Closing);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion
	}
}
