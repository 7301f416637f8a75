/*
 * Edits one Ecohomes assessment record. SaveFormData copies the form's controls into
 * CurrentEcohomes, turning text boxes into Int16 or double values through ConvertAdapter.
 * Save_Click validates, copies, recalculates through EcohomesBusObj, then inserts or updates the
 * record and writes a History row inside one SQL transaction before closing the form. Form_Closing
 * compares CurrentEcohomes with InitialEcohomes to warn about unsaved edits unless ForceClosing is
 * set, and Save and Cancel both set it before closing. The radio-button and compliance-checkbox
 * handlers rewrite credit text boxes, copy them back, recalculate, and repaint through
 * RefreshFormFromCurrentState.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;
using Lifespan.Common;

namespace Lifespan
{
	/// <summary>
	/// FormEcohomes_Modify is a form that adds and updates .
	/// </summary>
	public partial class FormEcohomes_Modify : Form
	{
		/// <summary>
		/// Copies control values into CurrentEcohomes with no validation of its own; Save_Click
		/// runs validator.ValidateControls first, while the other handlers and Form_Closing call it
		/// directly on whatever the controls hold. Each property needs the converter that matches
		/// its type, so changing a field between whole and fractional values means changing both
		/// ends.
		/// </summary>
		public void SaveFormData()
		{
			CurrentEcohomes.SiteReference = this.SiteReference.Text;
			CurrentEcohomes.HouseType = this.HouseType.Text;
			CurrentEcohomes.AgeBand = this.AgeBand.Text;

			CurrentEcohomes.Man1 =  ConvertAdapter.ToInt16(Man1.Text);
			CurrentEcohomes.Man1a = ConvertAdapter.ToInt16(Man1a.Text);
			CurrentEcohomes.Man1b = ConvertAdapter.ToInt16(Man1b.Text);
			CurrentEcohomes.Man1bOption1 = ConvertAdapter.ToInt16(Man1bOption1.Text);
			CurrentEcohomes.Man1bOption2 = ConvertAdapter.ToInt16(Man1bOption2.Text);
			CurrentEcohomes.Man2 = ConvertAdapter.ToInt16(Man2.Text);
			CurrentEcohomes.Man2a = ConvertAdapter.ToInt16(Man2a.Text);
			CurrentEcohomes.Man2b = ConvertAdapter.ToInt16(Man2b.Text);
			CurrentEcohomes.Man3 = ConvertAdapter.ToInt16(Man3.Text);
			CurrentEcohomes.Man3a = ConvertAdapter.ToInt16(Man3a.Text);
			CurrentEcohomes.Man3b = ConvertAdapter.ToInt16(Man3b.Text);
			CurrentEcohomes.Man4 = ConvertAdapter.ToInt16(Man4.Text);
			CurrentEcohomes.Man4a = ConvertAdapter.ToInt16(Man4a.Text);
			CurrentEcohomes.Man4aOption1a = ConvertAdapter.ToInt16(Man4aOption1a.Text);
			CurrentEcohomes.Man4aOption1b = ConvertAdapter.ToInt16(Man4aOption1b.Text);
			CurrentEcohomes.Man4aOption2 = ConvertAdapter.ToInt16(Man4aOption2.Text);
			// The section totals are read back from their text boxes as displayed, not summed
			// here; in Save_Click the business object's calculation runs after this copy.
			CurrentEcohomes.ManTotal = ConvertAdapter.ToInt16(ManTotal.Text);

			CurrentEcohomes.Ene1 = ConvertAdapter.ToInt16(Ene1.Text);
			CurrentEcohomes.Ene1a = ConvertAdapter.ToInt16(Ene1a.Text);
			CurrentEcohomes.Ene1aOption1 = ConvertAdapter.ToInt16(Ene1aOption1.Text);
			CurrentEcohomes.Ene1aOption2 = ConvertAdapter.ToInt16(Ene1aOption2.Text);
			CurrentEcohomes.Ene1b = ConvertAdapter.ToInt16(Ene1b.Text);
			CurrentEcohomes.Ene1bOption1 = ConvertAdapter.ToInt16(Ene1bOption1.Text);
			CurrentEcohomes.Ene1bOption2 = ConvertAdapter.ToInt16(Ene1bOption2.Text);
			CurrentEcohomes.Ene1bOption3 = ConvertAdapter.ToInt16(Ene1bOption3.Text);
			CurrentEcohomes.Ene1c = ConvertAdapter.ToInt16(Ene1c.Text);
			CurrentEcohomes.Ene1d = ConvertAdapter.ToInt16(Ene1d.Text);
			CurrentEcohomes.Ene1e = ConvertAdapter.ToInt16(Ene1e.Text);
			CurrentEcohomes.Ene1eOption1 = ConvertAdapter.ToInt16(Ene1eOption1.Text);
			CurrentEcohomes.Ene1eOption2 = ConvertAdapter.ToInt16(Ene1eOption2.Text);
			CurrentEcohomes.Ene1eOption3 = ConvertAdapter.ToInt16(Ene1eOption3.Text);
			CurrentEcohomes.Ene1f = ConvertAdapter.ToInt16(Ene1f.Text);
			CurrentEcohomes.Ene2 = ConvertAdapter.ToInt16(Ene2.Text);
			CurrentEcohomes.Ene2a = ConvertAdapter.ToInt16(Ene2a.Text);
			CurrentEcohomes.Ene2b = ConvertAdapter.ToInt16(Ene2b.Text);
			CurrentEcohomes.Ene2c = ConvertAdapter.ToInt16(Ene2c.Text);
			CurrentEcohomes.Ene2d = ConvertAdapter.ToInt16(Ene2d.Text);
			CurrentEcohomes.Ene3 = ConvertAdapter.ToInt16(Ene3.Text);
			CurrentEcohomes.Ene3a = ConvertAdapter.ToInt16(Ene3a.Text);
			CurrentEcohomes.Ene3aOption1 = ConvertAdapter.ToInt16(Ene3aOption1.Text);
			CurrentEcohomes.Ene3aOption2 = ConvertAdapter.ToInt16(Ene3aOption2.Text);
			CurrentEcohomes.Ene3b = ConvertAdapter.ToInt16(Ene3b.Text);
			CurrentEcohomes.Ene4 = ConvertAdapter.ToDouble(Ene4.Text);
			CurrentEcohomes.Ene4a = ConvertAdapter.ToDouble(Ene4a.Text);
			CurrentEcohomes.Ene4aOption1 = ConvertAdapter.ToDouble(Ene4aOption1.Text);
			CurrentEcohomes.Ene4aOption2 = ConvertAdapter.ToDouble(Ene4aOption2.Text);
			CurrentEcohomes.Ene5 = ConvertAdapter.ToInt16(Ene5.Text);
			CurrentEcohomes.Ene5a = ConvertAdapter.ToInt16(Ene5a.Text);
			CurrentEcohomes.Ene6 = ConvertAdapter.ToInt16(Ene6.Text);
			CurrentEcohomes.Ene6a = ConvertAdapter.ToInt16(Ene6a.Text);
			CurrentEcohomes.Ene6b = ConvertAdapter.ToInt16(Ene6b.Text);
			CurrentEcohomes.EneTotal = ConvertAdapter.ToDouble(EneTotal.Text);

			// Rural is derived from the urban radio button alone: any state other than Urban
			// checked is stored as rural.
			CurrentEcohomes.Tra1IsRural = !radioButtonUrban.Checked;
			CurrentEcohomes.Tra1 = ConvertAdapter.ToInt16(Tra1.Text);
			CurrentEcohomes.Tra1UrbanOption1 = ConvertAdapter.ToInt16(Tra1UrbanOption1.Text);
			CurrentEcohomes.Tra1UrbanOption2 = ConvertAdapter.ToInt16(Tra1UrbanOption2.Text);
			CurrentEcohomes.Tra1RuralOption1 = ConvertAdapter.ToInt16(Tra1RuralOption1.Text);
			CurrentEcohomes.Tra1RuralOption2 = ConvertAdapter.ToInt16(Tra1RuralOption2.Text);
			CurrentEcohomes.Tra1RuralOption3 = ConvertAdapter.ToInt16(Tra1RuralOption3.Text);
			CurrentEcohomes.Tra1RuralOption4 = ConvertAdapter.ToInt16(Tra1RuralOption4.Text);
			CurrentEcohomes.TraTotal = ConvertAdapter.ToInt16(TraTotal.Text);

			CurrentEcohomes.Pol1 = ConvertAdapter.ToInt16(Pol1.Text);
			CurrentEcohomes.Pol1a = ConvertAdapter.ToInt16(Pol1a.Text);
			CurrentEcohomes.Pol1aOption1 = ConvertAdapter.ToInt16(Pol1aOption1.Text);
			CurrentEcohomes.Pol1aOption2 = ConvertAdapter.ToInt16(Pol1aOption2.Text);
			CurrentEcohomes.PolTotal = ConvertAdapter.ToInt16(PolTotal.Text);

			CurrentEcohomes.Wat1 = ConvertAdapter.ToInt16(Wat1.Text);
			CurrentEcohomes.Wat1a = ConvertAdapter.ToInt16(Wat1a.Text);
			CurrentEcohomes.Wat1b = ConvertAdapter.ToInt16(Wat1b.Text);
			CurrentEcohomes.Wat1c = ConvertAdapter.ToInt16(Wat1c.Text);
			CurrentEcohomes.Wat1cOption1 = ConvertAdapter.ToInt16(Wat1cOption1.Text);
			CurrentEcohomes.Wat1cOption2 = ConvertAdapter.ToInt16(Wat1cOption2.Text);
			CurrentEcohomes.Wat1cOption3 = ConvertAdapter.ToInt16(Wat1cOption3.Text);
			CurrentEcohomes.Wat1d = ConvertAdapter.ToInt16(Wat1d.Text);
			CurrentEcohomes.Wat1e = ConvertAdapter.ToInt16(Wat1e.Text);
			CurrentEcohomes.Wat1f = ConvertAdapter.ToInt16(Wat1f.Text);
			CurrentEcohomes.Wat1g = ConvertAdapter.ToInt16(Wat1g.Text);
			CurrentEcohomes.Wat1h = ConvertAdapter.ToInt16(Wat1h.Text);
			CurrentEcohomes.Wat1i = ConvertAdapter.ToInt16(Wat1i.Text);
			CurrentEcohomes.Wat2 = ConvertAdapter.ToInt16(Wat2.Text);
			CurrentEcohomes.Wat2a = ConvertAdapter.ToInt16(Wat2a.Text);
			CurrentEcohomes.WatTotal = ConvertAdapter.ToInt16(WatTotal.Text);

			CurrentEcohomes.Hea1 = ConvertAdapter.ToInt16(Hea1.Text);
			CurrentEcohomes.Hea1a = ConvertAdapter.ToInt16(Hea1a.Text);
			CurrentEcohomes.Hea2 = ConvertAdapter.ToInt16(Hea2.Text);
			CurrentEcohomes.Hea2a = ConvertAdapter.ToInt16(Hea2a.Text);
			CurrentEcohomes.Hea3 = ConvertAdapter.ToInt16(Hea3.Text);
			CurrentEcohomes.Hea3a = ConvertAdapter.ToInt16(Hea3a.Text);
			CurrentEcohomes.Hea3aOption1 = ConvertAdapter.ToInt16(Hea3aOption1.Text);
			CurrentEcohomes.Hea3aOption2 = ConvertAdapter.ToInt16(Hea3aOption2.Text);
			CurrentEcohomes.Hea3aOption3 = ConvertAdapter.ToInt16(Hea3aOption3.Text);
			CurrentEcohomes.Hea3aOption4 = ConvertAdapter.ToInt16(Hea3aOption4.Text);
			CurrentEcohomes.HeaTotal = ConvertAdapter.ToInt16(HeaTotal.Text);

			CurrentEcohomes.Was1 = ConvertAdapter.ToInt16(Was1.Text);
			CurrentEcohomes.Was1a = ConvertAdapter.ToInt16(Was1a.Text);
			CurrentEcohomes.Was1b = ConvertAdapter.ToInt16(Was1b.Text);
			CurrentEcohomes.Was1c = ConvertAdapter.ToInt16(Was1c.Text);
			CurrentEcohomes.Was1d = ConvertAdapter.ToInt16(Was1d.Text);
			CurrentEcohomes.Was2 = ConvertAdapter.ToInt16(Was2.Text);
			CurrentEcohomes.Was2a = ConvertAdapter.ToInt16(Was2a.Text);
			CurrentEcohomes.Was2aOption1 = ConvertAdapter.ToInt16(Was2aOption1.Text);
			CurrentEcohomes.Was2aOption2 = ConvertAdapter.ToInt16(Was2aOption2.Text);
			CurrentEcohomes.Was3 = ConvertAdapter.ToInt16(Was3.Text);
			CurrentEcohomes.Was3a = ConvertAdapter.ToInt16(Was3a.Text);
			CurrentEcohomes.WasTotal = ConvertAdapter.ToInt16(WasTotal.Text);

			CurrentEcohomes.Total = ConvertAdapter.ToDouble(Total.Text);

			CurrentEcohomes.Comments = Comments.Text;
			// The assessment date comes from the date picker, while LastUpdatedDate below is
			// stamped with the clock on every call, not only when the record is saved.
			CurrentEcohomes.AssessmentDate = this.AssessmentDate.Value;
			CurrentEcohomes.LastUpdatedDate = DateTime.Now;


		}

		/// <summary>
		/// Both help entry points, the title-bar help button and F1, open the same help topic key.
		/// </summary>
		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			Utilities.ShowHelp("FormEcohomes_Modify");
		}
		
		public void Form_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
		{
			Utilities.ShowHelp("FormEcohomes_Modify");
		}
		
		/// <summary>
		/// Runs on every close. ForceClosing bypasses everything, which is how Save and Cancel
		/// close without a prompt. Otherwise the controls are copied first so the comparison with
		/// InitialEcohomes sees the latest edits. Because the conditions short-circuit, the warning
		/// only appears when something differs and the user closed the form. The default button is
		/// No.
		/// </summary>
		public void Form_Closing(object sender, FormClosingEventArgs e)
		{
			// Throw out without saving if required
			if (this.ForceClosing)
				return;

			// Save the current form data anyway
			SaveFormData();

			// Ask user if they want to quit if anything has changed
			if (!this.CurrentEcohomes.Equals(this.InitialEcohomes) && 
				e.CloseReason  == System.Windows.Forms.
				CloseReason.UserClosing && 
				MessageBox.Show("Closing without saving means that you will lose any changes, continue?", "Warning", 
				MessageBoxButtons.YesNo, MessageBoxIcon.Warning, 
				MessageBoxDefaultButton.Button2) 
				== DialogResult.No)
			{	
				// Answering No keeps the form open with its edits intact.
				e.Cancel = true;
			}
		}

		/// <summary>
		/// The order matters: validate, copy controls, recalculate, write record, write history,
		/// commit, notify parent, close. A failed validation returns before anything is copied or
		/// written.
		/// </summary>
		private void Save_Click(object sender, EventArgs e)
		{
			// validate any changes to data
			if (!this.validator.ValidateControls())
				return;
			
			// Get the current values of the form
			SaveFormData();

			// Create stuff to save this action in history
			History h = new History();
			// Table name recorded against the history entry for both create and update.
			h.TableName = "Surveys - Ecohomes";
			
			// One connection is shared by the calculation, the Ecohomes write and the history
			// write, so all three take part in the same transaction; it is disposed in the finally
			// block whatever the outcome.
			SQLServer SQLServer = Utilities.CreateSqlServer();
			EcohomesDao ed = new EcohomesDao();
            EcohomesBusObj ebo = new EcohomesBusObj(); 

			try
			{
				// Show an hour glass as an insert can take upto 3 seconds
				Cursor.Current = Cursors.WaitCursor;

				// Start transaction to wrap database updates/inserts
				SQLServer.BeginTransaction();

                /// Use the busienss object to calculate the credits / comments to store
                CurrentEcohomes = ebo.CalculateEcohomesAssessment(CurrentEcohomes, SQLServer);


				// insert/update the database
				if (this.editmode == Utilities.EditMode.Create)
				{
					// Set the property code for the new ecohomes object
					this.CurrentEcohomes.PropertyCode = this.PropertyCode;

					// In Create mode the property code must be set before the insert, since the
					// new object does not carry it yet.
					ed.CreateEcohomes(CurrentEcohomes, SQLServer);

					h.ProcedureName = "Property Assets\nNew Ecohomes";
					h.Action = "Append";
					// A new record has no previous data to record.
					h.OldData = "";
				}
				else
				{
					ed.UpdateEcohomes(CurrentEcohomes, SQLServer);

					h.ProcedureName = "Property Assets\nEdit Ecohomes";
					h.Action = "Update";
				}

				// The change list compares the initial values with the recalculated ones, so
				// values changed by the calculation are recorded as well as the user's edits.
				h.GetChangesEcohomes(this.InitialEcohomes, this.CurrentEcohomes);

				HistoryDao hd = new HistoryDao();

				// h is replaced by the object HistoryFindAddress returns, looked up by this form's
				// property code within the open transaction.
				h = hd.HistoryFindAddress(h, this.PropertyCode, SQLServer);
                hd.CreateHistory(h, SQLServer);
			
					// Commit transaction
					SQLServer.CommitTransaction();
				

				// Request the ecohomes list content be refreshed
				if (UpdateParentControl != null) UpdateParentControl(this.PropertyCode);

                // close the form without confirmation from the user
				this.ForceClosing = true;
				// ForceClosing makes Form_Closing return at once, so the saved form closes without
				// copying the controls again or prompting.
				this.Close();
			}
			catch (Exception ex)
			{
				// roll back the transaction
				SQLServer.RollbackTransaction();

				// The message names the edit mode through its enum name, for example "Unable to
				// Create Ecohomes Assessment." when the mode is Create. The form stays open, so
				// the user can correct the data and save again.
				Utilities.HandleException("Unable to " + this.editmode.ToString() + " Ecohomes Assessment.", ex);
			}
			finally
			{
				// Restores the cursor whether the save succeeded or failed.
				Cursor.Current = Cursors.Default;
				SQLServer.Dispose();
			}
		}

		/// <summary>
		/// ForceClosing skips both the copy and the unsaved-changes prompt in Form_Closing, so
		/// edits are discarded.
		/// </summary>
		private void Cancel_Click(object sender, EventArgs e)
		{
			// Close the form without saving
			this.ForceClosing = true;
			this.Close();
		}

		/// <summary>
		/// Enables only the Tra1 group matching the chosen location, either urban or rural. It
		/// zeroes the text boxes and unchecks the compliance boxes of the group being disabled so
		/// its credits drop out, then recalculates and repaints the form.
		/// </summary>
		private void radioButtonUrban_CheckedChanged(object sender, EventArgs e)
		{
			bool rural = !this.radioButtonUrban.Checked;
			this.labelTra1Rural.Enabled = rural;
			this.labelTra1RuralOption1.Enabled = rural;
			this.labelTra1RuralOption2.Enabled = rural;
			this.labelTra1RuralOption2or.Enabled = rural;
			this.labelTra1RuralOption3.Enabled = rural;
			this.labelTra1RuralOption3or.Enabled = rural;
			this.labelTra1RuralOption4.Enabled = rural;
			this.labelTra1RuralOption4or.Enabled = rural;
			this.labelTra1Urban.Enabled = !rural;
			this.labelTra1UrbanOption1.Enabled = !rural;
			this.labelTra1UrbanOption2.Enabled = !rural;
			this.labelTra1UrbanOption2or.Enabled = !rural;

			this.Tra1Rural.Enabled = rural;
            this.Tra1RuralCompliant.Enabled = rural;
			this.Tra1RuralAv.Enabled = rural;
			this.Tra1RuralOption1.Enabled = rural;
            this.Tra1RuralOption1Av.Enabled = rural;
            this.Tra1RuralOption1Compliant.Enabled = rural;
			this.Tra1RuralOption2.Enabled = rural;
			this.Tra1RuralOption2Av.Enabled = rural;
            this.Tra1RuralOption2Compliant.Enabled = rural;
			this.Tra1RuralOption3.Enabled = rural;
			this.Tra1RuralOption3Av.Enabled = rural;
            this.Tra1RuralOption3Compliant.Enabled = rural;
			this.Tra1RuralOption4.Enabled = rural;
			this.Tra1RuralOption4Av.Enabled = rural;
            this.Tra1RuralOption4Compliant.Enabled = rural;

			this.Tra1Urban.Enabled = !rural;
            this.Tra1UrbanCompliant.Enabled = !rural;
			this.Tra1UrbanAv.Enabled = !rural;
			this.Tra1UrbanOption1.Enabled = !rural;
			this.Tra1UrbanOption1Av.Enabled = !rural;
            this.Tra1UrbanOption1Compliant.Enabled = !rural;
			this.Tra1UrbanOption2.Enabled = !rural;
			this.Tra1UrbanOption2Av.Enabled = !rural;
            this.Tra1UrbanOption2Compliant.Enabled = !rural;

			// Reset the values as we have flipped
			if (rural)
			{
				// Switching to rural clears the three urban credit boxes and their compliance
				// ticks.
				Tra1Urban.Text = "0";
                Tra1UrbanCompliant.Checked = false;
				Tra1UrbanOption1.Text = "0";
                Tra1UrbanOption1Compliant.Checked = false;
				Tra1UrbanOption2.Text = "0";
                Tra1UrbanOption2Compliant.Checked = false;
			}
			else
			{
				// Switching to urban clears the five rural credit boxes and their compliance
				// ticks.
				Tra1Rural.Text = "0";
                Tra1RuralCompliant.Checked = false;
				Tra1RuralOption1.Text = "0";
                Tra1RuralOption1Compliant.Checked = false;
				Tra1RuralOption2.Text = "0";
                Tra1RuralOption2Compliant.Checked = false;
				Tra1RuralOption3.Text = "0";
                Tra1RuralOption3Compliant.Checked = false;
				Tra1RuralOption4.Text = "0";
                Tra1RuralOption4Compliant.Checked = false;
			}

			// Calculate all the credits
			EcohomesBusObj ebo = new EcohomesBusObj(); 
			// Dedicated connection for this recalculation, disposed in finally.
			SQLServer SQLServer = Utilities.CreateSqlServer();

			try
			{
				// Copies the reset controls into CurrentEcohomes, then recalculates from it. While
				// Form_Shown fills the form (StopEvents) the later controls are still empty, so
				// nothing is copied then.
				if (!this.StopEvents) SaveFormData();
				this.CurrentEcohomes = ebo.CalculateEcohomesAssessment(this.CurrentEcohomes, SQLServer);
				RefreshFormFromCurrentState();
			}
			catch (Exception ex)
			{
				// Errors here go to a plain message box rather than Utilities.HandleException; the
				// form keeps whatever CurrentEcohomes held before the failure.
				MessageBox.Show("Unable to Refresh form after a change to Age Band:\r\n\r\n" + ex.Message.ToString());
			}
			finally
			{
				SQLServer.Dispose();
			}

		}

		/// <summary>
		/// Does nothing while StopEvents is set. It relies on a naming rule: the checkbox name with
		/// "Compliant" removed is the name of its credit text box. For example "Man1aCompliant"
		/// gives "Man1a", which receives GetAvailableCredits("Man1a") when ticked and "0" when
		/// cleared. The whole form is then copied, recalculated and repainted.
		/// </summary>
		private void ComplianceCheckbox_CheckedChanged(object sender, EventArgs e)
		{
			if (this.StopEvents)
				return;

			TableLayoutPanel tlp = null;

			// The handler expects to be wired only to CheckBox controls.
			CheckBox cb = (CheckBox)(sender);
			
			EcohomesBusObj ebo = new EcohomesBusObj(); 

			// Get current tableLayoutPanel
			switch (this.tabControl1.SelectedIndex)
			{
				case 0: tlp = this.tableLayoutPanelTab1;
					break;
				case 1: tlp = this.tableLayoutPanelTab2;
					break;
				case 2: tlp = this.tableLayoutPanelTab3;
					break;
				case 3: tlp = this.tableLayoutPanelTab4;
					break;
				case 4: tlp = this.tableLayoutPanelTab5;
					break;
				case 5: tlp = this.tableLayoutPanelTab6;
					break;
				case 6: tlp = this.tableLayoutPanelTab7;
					break;
				case 7: tlp = this.tableLayoutPanelTab8;
					break;
			}

			// Set the x variable in the form
			string XName = cb.Name.Replace("Compliant", "");

			// Get availble credits
			if (cb.Checked)
				tlp.Controls[XName].Text = ebo.GetAvailableCredits(XName).ToString();
			else
				tlp.Controls[XName].Text = "0";

			// Copies the changed text box back into CurrentEcohomes so the calculation sees the
			// new credit.
			SaveFormData();

			SQLServer SQLServer = Utilities.CreateSqlServer();
			try
			{
				// On failure the error is reported but RefreshFormFromCurrentState below still
				// runs, since it is outside the try, repainting from the unchanged
				// CurrentEcohomes.
				this.CurrentEcohomes = ebo.CalculateEcohomesAssessment(this.CurrentEcohomes, SQLServer);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to Refresh Ecohomes Form.", ex);
			}
			finally
			{
				SQLServer.Dispose();
			}

			// Repaints the controls from the recalculated values, such as derived credits and
			// totals.
			this.RefreshFormFromCurrentState();
		}
	}
}
