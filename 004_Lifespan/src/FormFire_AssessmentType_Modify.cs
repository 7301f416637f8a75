/*
 * LoadFormData keeps a clone of the given type, or a new one, and sets its menu order from the
 * argument. Ok_Click checks the text against the validator (free text, up to 255 characters), then
 * asks FireDAO for a type with the same name. If none clashes, it creates or updates the type and
 * tells the parent.
 */
using System;
using System.Windows.Forms;
using Lifespan.Transfer_Objects;
using Lifespan.Data_Access_Objects;
using Lifespan.Core;

namespace Lifespan
{
	/// <summary>
	/// Adds (type null) or renames one fire assessment type of [Lookup - Fire - Types]; a new type
	/// takes the menu order it is given.
	/// </summary>
	public class FormFire_AssessmentType_Modify : System.Windows.Forms.Form
	{
		public delegate void UpdateHandler();

		public event UpdateHandler UpdateParentControl;

		private FireType CurrentType;
		private Validator validator = new Validator();

		private Button Cancel;
		private Button Ok;
		private TextBox txtType;
		private Label lblType;

		public FormFire_AssessmentType_Modify()
		{
			InitializeComponent();
		}

		public void LoadFormData(FireType typeIn, int menuOrder)
		{
			// Edits go to a Clone() of the given type rather than to the caller's object.
			this.CurrentType = typeIn == null ? new FireType() : (FireType)typeIn.Clone();
			// The menu order comes from the argument even when an existing type is edited.
			this.CurrentType.MenuOrder = menuOrder;
			this.Text = typeIn == null ? "New Assessment Type" : "Edit Assessment Type";
			this.txtType.Text = typeIn == null ? string.Empty : typeIn.Type;
		}

		private void FormFire_AssessmentType_Modify_Load(object sender, EventArgs e)
		{
			// The validator is registered on Load, so LoadFormData can be called before
			// ShowDialog.
			validator.Add(this.txtType, Validator.InputType.FreeText, "Assessment Type", 255);
		}

		private void Ok_Click(object sender, EventArgs e)
		{
			if (validator.ValidateControls() == false)
			{
				return;
			}

			try
			{
				Cursor.Current = Cursors.WaitCursor;
				FireDAO dao = new FireDAO();
				int existing = dao.SelectFireTypeCode(this.txtType.Text, Utilities.CreateSqlServer());
				// A result of 0 means no type has this name. The type's own code is allowed, so
				// keeping the same name passes. For example, when editing code 7, a hit on 7 is
				// accepted and a hit on 9 is refused.
				if (existing != 0 && existing != this.CurrentType.AssessmentTypeCode)
				{
					MessageBox.Show("Assessment Type already exists, please try another.",
						"Duplicate Type", MessageBoxButtons.OK, MessageBoxIcon.Hand);
					return;
				}

				this.CurrentType.Type = this.txtType.Text;
				// A code of 0 marks a type that is not stored yet.
				if (this.CurrentType.AssessmentTypeCode == 0)
					dao.CreateFireType(this.CurrentType);
				else
					dao.UpdateFireType(this.CurrentType);

				// The parent is notified only after the create or update succeeds.
				if (this.UpdateParentControl != null) this.UpdateParentControl();
				this.Close();
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Fire Assessment Type.", ex);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		private void Cancel_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void InitializeComponent()
		{
			this.lblType = new Label();
			this.txtType = new TextBox();
			this.Ok = new Button();
			this.Cancel = new Button();
			this.SuspendLayout();
			this.lblType.AutoSize = true;
			this.lblType.Location = new System.Drawing.Point(12, 15);
			this.lblType.Text = "Assessment Type:";
			this.txtType.Location = new System.Drawing.Point(120, 12);
			this.txtType.Size = new System.Drawing.Size(300, 20);
			this.Ok.Location = new System.Drawing.Point(264, 48);
			this.Ok.Text = "OK";
			this.Ok.Click += new EventHandler(this.Ok_Click);
			this.Cancel.Location = new System.Drawing.Point(345, 48);
			this.Cancel.Text = "Cancel";
			this.Cancel.Click += new EventHandler(this.Cancel_Click);
			this.AcceptButton = this.Ok;
			this.CancelButton = this.Cancel;
			this.ClientSize = new System.Drawing.Size(434, 83);
			this.Controls.AddRange(new Control[] { this.lblType, this.txtType, this.Ok, this.Cancel });
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Load += new EventHandler(this.FormFire_AssessmentType_Modify_Load);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
