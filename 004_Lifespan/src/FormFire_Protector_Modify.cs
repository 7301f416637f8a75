/*
 * LoadFormData only stores the caller's description. Form_Shown chooses create or update from it,
 * fills the boxes and clones it into CurrentDescription. SaveFormData copies the boxes into
 * CurrentDescription. Ok_Click validates, checks for duplicates, writes, notifies the parent and
 * closes. Form_Closing compares CurrentDescription with InitialDescription and asks before changes
 * are lost, unless ForceClosing is set. LoadFormData must be called before the form is shown,
 * because Form_Shown reads InitialDescription.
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
	/// Adds or edits one risk-protection description of a fire assessment type (a row of
	/// [Lookup - Fire Descriptions] of Type 'Risk Protection'); an empty description means a new one.
	/// </summary>
	public class FormFire_Protector_Modify : System.Windows.Forms.Form
	{
		private Utilities.EditMode editmode;
		/// <summary>
		/// Ok and Cancel set this so Form_Closing skips the unsaved-changes prompt.
		/// </summary>
		private bool ForceClosing = false;
		public delegate void UpdateHandler();

		public event UpdateHandler UpdateParentControl;

		private FireDescription CurrentDescription = new FireDescription();
		/// <summary>
		/// This is the caller's object as given. CurrentDescription becomes its clone in
		/// Form_Shown, and the two are compared on closing.
		/// </summary>
		private FireDescription InitialDescription = new FireDescription();

		private Validator validator = new Validator();

		private Button Cancel;
		private Button Ok;
		private TextBox txtProtector;
		private Label lblProtector;
		private TextBox txtGroup;
		private Label lblGroup;

		public FormFire_Protector_Modify()
		{
			InitializeComponent();
		}

		void FormFire_Protector_Modify_Load(object sender, System.EventArgs e)
		{
			validator.Add(this.txtProtector, Validator.InputType.FreeText, "Risk Protection Description", 500);
		}

		public void LoadFormData(FireDescription descriptionIn)
		{
			InitialDescription = descriptionIn;
		}

		public void Form_Shown(object sender, System.EventArgs e)
		{
			// An empty description means create. A null description is not "" and therefore means
			// update.
			this.editmode = InitialDescription.Description == "" ? Utilities.EditMode.Create : Utilities.EditMode.Update;
			this.Text = this.editmode == Utilities.EditMode.Create ? "New Risk Protection" : "Edit Risk Protection";
			this.txtProtector.Text = this.InitialDescription.Description;
			this.txtGroup.Text = this.InitialDescription.DescriptionGroup;
			// The clone is taken after the boxes are filled, and later edits reach it only through
			// SaveFormData.
			this.CurrentDescription = (FireDescription)this.InitialDescription.Clone();
		}

		public void SaveFormData()
		{
			CurrentDescription.Description = txtProtector.Text;
			CurrentDescription.DescriptionGroup = txtGroup.Text;
		}

		private void Ok_Click(object sender, System.EventArgs e)
		{
			if (validator.ValidateControls() == false)
			{
				return;
			}

			SaveFormData();

			try
			{
				Cursor.Current = Cursors.WaitCursor;
				// The lookup runs only when creating or when the text has changed, so an unchanged
				// edit is not reported as a duplicate of its own row. A non-zero code means
				// another description with this text exists for the same assessment type.
				FireDAO fireDAO = new FireDAO();

				// A description already used by this assessment type is refused, as for hazards.
				if ((editmode == Utilities.EditMode.Create || !string.Equals(this.InitialDescription.Description, this.CurrentDescription.Description))
					&& fireDAO.SelectFireDescriptionCode(this.CurrentDescription.Description,
						this.CurrentDescription.AssessmentTypeCode, Utilities.CreateSqlServer()) != 0)
				{
					MessageBox.Show("Risk Protection Description already exists, please try another.",
						"Duplicate Description", MessageBoxButtons.OK, MessageBoxIcon.Hand);
					return;
				}

				if (editmode == Utilities.EditMode.Create)
					fireDAO.CreateFireDescription(this.CurrentDescription);
				else
					fireDAO.UpdateFireDescription(this.CurrentDescription);

				if (this.UpdateParentControl != null) this.UpdateParentControl();
				this.ForceClosing = true;
				this.Close();
			}
			catch (Exception ex)
			{
				// The edit mode's enum name fills the message, for example "Unable to Create ...".
				Utilities.HandleException("Unable to " + this.editmode + " Fire Risk Protection description.", ex);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		private void Cancel_Click(object sender, System.EventArgs e)
		{
			// Cancel discards edits without a prompt.
			this.ForceClosing = true;
			this.Close();
		}

		public void Form_Closing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (this.ForceClosing)
			{
				return;
			}

			// This reads the boxes so the comparison below sees the text as typed.
			this.SaveFormData();

			// The prompt appears only for a user close with unsaved changes, and No is its default
			// button. Other close reasons close without asking.
			if (CurrentDescription.Equals(InitialDescription) == false
				&& e.CloseReason == CloseReason.UserClosing
				&& MessageBox.Show("Closing without saving means that you will lose any changes, continue?",
				"Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
				== DialogResult.No)
			{
				// Answering No keeps the form open.
				e.Cancel = true;
			}
		}

		private void InitializeComponent()
		{
			this.lblProtector = new Label();
			this.txtProtector = new TextBox();
			this.lblGroup = new Label();
			this.txtGroup = new TextBox();
			this.Ok = new Button();
			this.Cancel = new Button();
			this.SuspendLayout();
			this.lblProtector.AutoSize = true;
			this.lblProtector.Location = new System.Drawing.Point(12, 15);
			this.lblProtector.Text = "Risk Protection:";
			this.txtProtector.Location = new System.Drawing.Point(120, 12);
			this.txtProtector.Size = new System.Drawing.Size(360, 20);
			this.lblGroup.AutoSize = true;
			this.lblGroup.Location = new System.Drawing.Point(12, 45);
			this.lblGroup.Text = "Group:";
			this.txtGroup.Location = new System.Drawing.Point(120, 42);
			this.txtGroup.Size = new System.Drawing.Size(360, 20);
			this.Ok.Location = new System.Drawing.Point(324, 78);
			this.Ok.Text = "OK";
			this.Ok.Click += new System.EventHandler(this.Ok_Click);
			this.Cancel.Location = new System.Drawing.Point(405, 78);
			this.Cancel.Text = "Cancel";
			this.Cancel.Click += new System.EventHandler(this.Cancel_Click);
			this.AcceptButton = this.Ok;
			this.CancelButton = this.Cancel;
			this.ClientSize = new System.Drawing.Size(494, 113);
			this.Controls.AddRange(new Control[] { this.lblProtector, this.txtProtector, this.lblGroup, this.txtGroup, this.Ok, this.Cancel });
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Load += new System.EventHandler(this.FormFire_Protector_Modify_Load);
			this.Shown += new System.EventHandler(this.Form_Shown);
			this.FormClosing += new FormClosingEventHandler(this.Form_Closing);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
