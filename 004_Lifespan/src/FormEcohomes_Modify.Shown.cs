/*
 * When the form is shown, it loads an Ecohomes assessment into the form in one of two modes,
 * chosen by editmode. In create mode it runs an initial calculation through EcohomesBusObj and
 * refreshes the controls from CurrentEcohomes. It then saves and takes the InitialEcohomes
 * snapshot. In edit mode it loads the stored record through EcohomesDao and fills each control by
 * hand, with StopEvents held true until the end. Partway through, it compares the stored RdSAP
 * value with the property's current rating and recalculates if they differ. Each SQLServer
 * instance is created for a single step and disposed in a finally block.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Business_Objects;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using CustomControls = Lifespan.Custom_Controls;

namespace Lifespan
{
    public partial class FormEcohomes_Modify : Form
    {
        /// <summary>
        /// Shown handler and the single entry point for loading data. Any editmode other than
        /// Create takes the edit path. CurrentEcohomes and InitialEcohomes both end up set on
        /// either path, unless the stored record cannot be retrieved.
        /// </summary>
        public void Form_Shown(object sender, EventArgs e)
        {
            // Only Create counts as a new assessment. Every other editmode value goes to the else
            // branch, which expects a stored record for PropertyCode.
            if (editmode == Utilities.EditMode.Create)
            {
                this.Text = "New EcohomesXB Assessment";
                // The urban/rural handler is called directly, with a placeholder sender and empty
                // event args. No CheckedChanged event fires here, so this is how its effect is
                // applied to the form's starting radio state.
                this.radioButtonUrban_CheckedChanged(new object(), new EventArgs());

                // The business object does the calculation itself. It receives the SQLServer
                // instance made on the next line, so it uses the same connection object for the
                // whole calculation.
                EcohomesBusObj ecohomesBo = new EcohomesBusObj();
                // This connection exists only for the initial calculation. The finally block
                // disposes of it whether CalculateEcohomesAssessment succeeds or throws.
                SQLServer sql = Utilities.CreateSqlServer();
                try
                {
                    // The property code goes to the calculation as part of the Ecohomes object,
                    // not as a separate argument, so it must be set before the call.
                    CurrentEcohomes.PropertyCode = this.PropertyCode;
                    // CurrentEcohomes is replaced by the object the calculation returns. If the
                    // call throws, CurrentEcohomes keeps the object with only the property code
                    // set above.
                    CurrentEcohomes = ecohomesBo.CalculateEcohomesAssessment(CurrentEcohomes, sql);

                    // Reached only when the calculation succeeds. After a failure the controls are
                    // not refreshed from CurrentEcohomes.
                    this.RefreshFormFromCurrentState();
                }
                catch (Exception exp)
                {
                    // A failed calculation is reported but not treated as fatal. Execution
                    // continues past the finally block to SaveFormData.
                    MessageBox.Show("Unable to Perform initial calculation for new Ecohomes:\r\n\r\n" + exp.Message.ToString());
                }
                finally
                {
                    // Disposed here, before SaveFormData runs, so saving does not use this
                    // connection.
                    sql.Dispose();
                }

                // Runs whether or not the initial calculation succeeded, so a new assessment is
                // saved even after the error message above.
                this.SaveFormData();
                // The baseline is taken after SaveFormData returns, so it captures CurrentEcohomes
                // as it stands after saving. Clone gives a separate object for later comparison
                // with CurrentEcohomes.
                InitialEcohomes = (Ecohomes)this.CurrentEcohomes.Clone();
            }
            else
            {
                // Edit path. Everything below assumes a stored record exists for PropertyCode.
                this.Text = "Editing EcohomesXB Assessment";

                // Starts as null because the only assignment happens inside the try block. The
                // catch block returns, so code after it runs only with whatever SelectEcohomes
                // returned.
                Ecohomes ecoHomes = null;
                EcohomesDao ecohomesDao = new EcohomesDao();
                // get the stored Ecohomes
                try
                {
                    // The DAO is given only the property code and no SQLServer instance, unlike
                    // the business object calls on this path.
                    ecoHomes = ecohomesDao.SelectEcohomes(PropertyCode);
                }
                catch (Exception exp)
                {
                    // A retrieval failure ends loading. The message is shown first, then the form
                    // closes.
                    MessageBox.Show("Unable to Retrieve Ecohomes:\r\n\r\n" + exp.Message.ToString());
                    // The form is closed and the method returns at once. None of the population
                    // below runs, and neither CurrentEcohomes nor InitialEcohomes is set on this
                    // path.
                    this.Close();
                    return;
                }

                // CurrentEcohomes is copied here, before the RdSAP check below, so it holds the
                // stored values until a recalculation replaces it. Later lines fill the controls
                // from ecoHomes, which the check may replace with a recalculated object.
                CurrentEcohomes = (Ecohomes)ecoHomes.Clone();

                // re-populate the form based on that data
                this.StopEvents = true;
                // The text fields are copied as stored strings. The score fields below go through
                // ToString on each stored value.
                this.SiteReference.Text = ecoHomes.SiteReference;
                this.HouseType.Text = ecoHomes.HouseType;
                this.AgeBand.Text = ecoHomes.AgeBand;

                // Mandatory
                this.Man1.Text = ecoHomes.Man1.ToString();
                this.Man1a.Text = ecoHomes.Man1a.ToString();
                this.Man1b.Text = ecoHomes.Man1b.ToString();
                this.Man1bOption1.Text = ecoHomes.Man1bOption1.ToString();
                this.Man1bOption2.Text = ecoHomes.Man1bOption2.ToString();

                this.Man2.Text = ecoHomes.Man2.ToString();
                this.Man2a.Text = ecoHomes.Man2a.ToString();
                this.Man2b.Text = ecoHomes.Man2b.ToString();

                this.Man3.Text = ecoHomes.Man3.ToString();
                this.Man3a.Text = ecoHomes.Man3a.ToString();
                this.Man3b.Text = ecoHomes.Man3b.ToString();

                this.Man4.Text = ecoHomes.Man4.ToString();
                this.Man4a.Text = ecoHomes.Man4a.ToString();
                this.Man4aOption1a.Text = ecoHomes.Man4aOption1a.ToString();
                this.Man4aOption1b.Text = ecoHomes.Man4aOption1b.ToString();
                this.Man4aOption2.Text = ecoHomes.Man4aOption2.ToString();

                // The section total is shown as stored. The form does not add up the sub-scores
                // itself.
                this.ManTotal.Text = ecoHomes.ManTotal.ToString();

                // Energy
                this.Ene1.Text = ecoHomes.Ene1.ToString();
                this.Ene1a.Text = ecoHomes.Ene1a.ToString();
                this.Ene1aOption1.Text = ecoHomes.Ene1aOption1.ToString();
                this.Ene1aOption2.Text = ecoHomes.Ene1aOption2.ToString();
                this.Ene1b.Text = ecoHomes.Ene1b.ToString();
                this.Ene1bOption1.Text = ecoHomes.Ene1bOption1.ToString();
                this.Ene1bOption2.Text = ecoHomes.Ene1bOption2.ToString();
                this.Ene1bOption3.Text = ecoHomes.Ene1bOption3.ToString();
                this.Ene1c.Text = ecoHomes.Ene1c.ToString();
                this.Ene1d.Text = ecoHomes.Ene1d.ToString();
                this.Ene1e.Text = ecoHomes.Ene1e.ToString();
                this.Ene1eOption1.Text = ecoHomes.Ene1eOption1.ToString();
                this.Ene1eOption2.Text = ecoHomes.Ene1eOption2.ToString();
                this.Ene1eOption3.Text = ecoHomes.Ene1eOption3.ToString();
                this.Ene1f.Text = ecoHomes.Ene1f.ToString();

                // Like Ene1 above, the Ene2 and Ene3 controls are filled before the RdSAP check.
                // They always show the values as loaded, even if a recalculation follows.
                this.Ene2.Text = ecoHomes.Ene2.ToString();
                this.Ene2a.Text = ecoHomes.Ene2a.ToString();
                this.Ene2b.Text = ecoHomes.Ene2b.ToString();
                this.Ene2c.Text = ecoHomes.Ene2c.ToString();
                this.Ene2d.Text = ecoHomes.Ene2d.ToString();

                this.Ene3.Text = ecoHomes.Ene3.ToString();
                this.Ene3a.Text = ecoHomes.Ene3a.ToString();
                this.Ene3aOption1.Text = ecoHomes.Ene3aOption1.ToString();
                this.Ene3aOption2.Text = ecoHomes.Ene3aOption2.ToString();
                this.Ene3b.Text = ecoHomes.Ene3b.ToString();

                // A second connection, used only for the RdSAP check and a possible recalculation.
                // It is disposed in the finally block below.
                SQLServer sql = Utilities.CreateSqlServer();
                try
                {
                    EcohomesBusObj ecohomesBus = new EcohomesBusObj();
                    // Fetches the property's current RdSAP rating so it can be compared with the
                    // value saved in the assessment.
                    double currentActualRdSapRating = ecohomesBus.GetRdSap2005Rating(ecoHomes.PropertyCode, sql);
                    // This is an exact double comparison, so any difference at all triggers a
                    // recalculation. Example: stored 62 and current 65 shows "changed from: 62 to
                    // 65", sets Ene4CurrentRdSapValue to 65, and recalculates.
                    if (currentActualRdSapRating != ecoHomes.Ene4CurrentRdSapValue)
                    {
                        // Informational only. The dialog has a single OK button, so the user
                        // cannot decline the recalculation.
                        MessageBox.Show("The RdSAP rating for this property has changed from:\r\n\r\n" + ecoHomes.Ene4CurrentRdSapValue
                            + " to " + currentActualRdSapRating + ".\r\n\r\nThis assessment will now be recalculated to reflect this change.",
                            "Energy Efficiency Out of Date", MessageBoxButtons.OK, MessageBoxIcon.Information);

                        // The new rating is written into the object before the calculation, so the
                        // recalculated Ene4 score and totals are based on it.
                        ecoHomes.Ene4CurrentRdSapValue = currentActualRdSapRating;
                        // ecoHomes now refers to the recalculated object. Every control filled
                        // below this block reads from it.
                        ecoHomes = ecohomesBus.CalculateEcohomesAssessment(ecoHomes, sql);
                        // CurrentEcohomes is replaced so that the final baseline snapshot includes
                        // the recalculated values.
                        CurrentEcohomes = (Ecohomes)ecoHomes.Clone();
                    }
                }
                catch (Exception exp)
                {
                    // If the check or the recalculation fails, ecoHomes and CurrentEcohomes keep
                    // their earlier values and loading carries on.
                    MessageBox.Show("Unable to Check whether Actual RdSAP rating has been updated:\r\n\r\n" + exp.Message.ToString());
                }
                finally
                {
                    sql.Dispose();
                }

                // From here on, controls read ecoHomes as it stands after any recalculation. That
                // includes Ene4 and every total.
                this.Ene4.Text = ecoHomes.Ene4.ToString();
                this.Ene4CurrentRdSapValue.Text = ecoHomes.Ene4CurrentRdSapValue.ToString();
                // The control name ends in Rating, but it shows the object's Ene4TypicalSapValue.
                this.Ene4TypicalSapRating.Text = ecoHomes.Ene4TypicalSapValue.ToString();
                this.Ene4a.Text = ecoHomes.Ene4a.ToString();
                this.Ene4aOption1.Text = ecoHomes.Ene4aOption1.ToString();
                this.Ene4aOption2.Text = ecoHomes.Ene4aOption2.ToString();

                this.Ene5.Text = ecoHomes.Ene5.ToString();
                this.Ene5a.Text = ecoHomes.Ene5a.ToString();

                this.Ene6.Text = ecoHomes.Ene6.ToString();
                this.Ene6a.Text = ecoHomes.Ene6a.ToString();
                this.Ene6b.Text = ecoHomes.Ene6b.ToString();

                // May differ from the stored energy total if a recalculation ran above.
                this.EneTotal.Text = ecoHomes.EneTotal.ToString();

                // Transport
                this.radioButtonRural.Checked = ecoHomes.Tra1IsRural;
                // The handler is invoked right after radioButtonRural is set from the stored flag,
                // so it sees the loaded rural/urban choice.
                this.radioButtonUrban_CheckedChanged(new object(), new EventArgs());
                // The single Tra1 score is copied into whichever of Tra1Rural or Tra1Urban matches
                // the flag. The other control keeps the text it already had.
                this.Tra1.Text = ecoHomes.Tra1.ToString();
                if (ecoHomes.Tra1IsRural)
                {
                    this.Tra1Rural.Text = Tra1.Text;
                    // The compliance tick for the active transport group comes from the Tra1 score
                    // through ConvertAdapter.ToBoolean.
                    Tra1RuralCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1);
                }
                else
                {
                    this.Tra1Urban.Text = Tra1.Text;
                    Tra1UrbanCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1);
                }
                // Both urban and rural option values are filled whatever the rural flag says, so
                // switching the radio button later still shows stored values.
                this.Tra1UrbanOption1.Text = ecoHomes.Tra1UrbanOption1.ToString();
                this.Tra1UrbanOption2.Text = ecoHomes.Tra1UrbanOption2.ToString();
                this.Tra1RuralOption1.Text = ecoHomes.Tra1RuralOption1.ToString();
                this.Tra1RuralOption2.Text = ecoHomes.Tra1RuralOption2.ToString();
                this.Tra1RuralOption3.Text = ecoHomes.Tra1RuralOption3.ToString();
                this.Tra1RuralOption4.Text = ecoHomes.Tra1RuralOption4.ToString();
                this.TraTotal.Text = ecoHomes.TraTotal.ToString();

                // Pollution
                this.Pol1.Text = ecoHomes.Pol1.ToString();
                this.Pol1a.Text = ecoHomes.Pol1a.ToString();
                this.Pol1aOption1.Text = ecoHomes.Pol1aOption1.ToString();
                this.Pol1aOption2.Text = ecoHomes.Pol1aOption2.ToString();
                this.PolTotal.Text = ecoHomes.PolTotal.ToString();

                // Water
                this.Wat1.Text = ecoHomes.Wat1.ToString();
                this.Wat1a.Text = ecoHomes.Wat1a.ToString();
                this.Wat1b.Text = ecoHomes.Wat1b.ToString();
                this.Wat1c.Text = ecoHomes.Wat1c.ToString();
                this.Wat1cOption1.Text = ecoHomes.Wat1cOption1.ToString();
                this.Wat1cOption2.Text = ecoHomes.Wat1cOption2.ToString();
                this.Wat1cOption3.Text = ecoHomes.Wat1cOption3.ToString();
                this.Wat1d.Text = ecoHomes.Wat1d.ToString();
                this.Wat1e.Text = ecoHomes.Wat1e.ToString();
                this.Wat1f.Text = ecoHomes.Wat1f.ToString();
                this.Wat1g.Text = ecoHomes.Wat1g.ToString();
                this.Wat1h.Text = ecoHomes.Wat1h.ToString();
                this.Wat1i.Text = ecoHomes.Wat1i.ToString();
                this.Wat2.Text = ecoHomes.Wat2.ToString();
                this.Wat2a.Text = ecoHomes.Wat2a.ToString();
                this.WatTotal.Text = ecoHomes.WatTotal.ToString();

                // Health and wellbeing
                this.Hea1.Text = ecoHomes.Hea1.ToString();
                this.Hea1a.Text = ecoHomes.Hea1a.ToString();
                this.Hea2.Text = ecoHomes.Hea2.ToString();
                this.Hea2a.Text = ecoHomes.Hea2a.ToString();
                this.Hea3.Text = ecoHomes.Hea3.ToString();
                this.Hea3a.Text = ecoHomes.Hea3a.ToString();
                this.Hea3aOption1.Text = ecoHomes.Hea3aOption1.ToString();
                this.Hea3aOption2.Text = ecoHomes.Hea3aOption2.ToString();
                this.Hea3aOption3.Text = ecoHomes.Hea3aOption3.ToString();
                this.Hea3aOption4.Text = ecoHomes.Hea3aOption4.ToString();
                this.HeaTotal.Text = ecoHomes.HeaTotal.ToString();

                // Waste
                this.Was1.Text = ecoHomes.Was1.ToString();
                this.Was1a.Text = ecoHomes.Was1a.ToString();
                this.Was1b.Text = ecoHomes.Was1b.ToString();
                this.Was1c.Text = ecoHomes.Was1c.ToString();
                this.Was1d.Text = ecoHomes.Was1d.ToString();
                this.Was2.Text = ecoHomes.Was2.ToString();
                this.Was2a.Text = ecoHomes.Was2a.ToString();
                this.Was2aOption1.Text = ecoHomes.Was2aOption1.ToString();
                this.Was2aOption2.Text = ecoHomes.Was2aOption2.ToString();
                this.Was3.Text = ecoHomes.Was3.ToString();
                this.Was3a.Text = ecoHomes.Was3a.ToString();
                this.WasTotal.Text = ecoHomes.WasTotal.ToString();
                // The overall total is copied as stored, or as recalculated if the RdSAP check
                // changed it.
                this.Total.Text = ecoHomes.Total.ToString();
                this.Comments.Text = ecoHomes.Comments;
                // AssessmentDate is nullable. When it has no value, the date picker is left as it
                // was.
                if (ecoHomes.AssessmentDate.HasValue) 
                    this.AssessmentDate.Value = ecoHomes.AssessmentDate.Value;

                // Compliance
                this.Man1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man1a);
                // Each compliance checkbox is derived from the matching stored score with
                // ConvertAdapter.ToBoolean. Top-level scores and totals have no checkbox here.
                this.Man1bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man1b);
                this.Man1bOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man1bOption1);
                this.Man1bOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man1bOption2);
                this.Man2aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man2a);
                this.Man2bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man2b);
                this.Man3aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man3a);
                this.Man3bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man3b);
                this.Man4aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man4a);
                this.Man4aOption1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man4aOption1a);
                this.Man4aOption1bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man4aOption1b);
                this.Man4aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Man4aOption2);

                // The energy checkboxes for Ene1 to Ene3 use ecoHomes after any recalculation,
                // even though their text boxes above were filled before it.
                this.Ene1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1a);
                this.Ene1aOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1aOption1);
                this.Ene1aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1aOption2);
                this.Ene1bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1b);
                this.Ene1bOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1bOption1);
                this.Ene1bOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1bOption2);
                this.Ene1bOption3Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1bOption3);
                this.Ene1cCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1c);
                this.Ene1dCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1d);
                this.Ene1eCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1e);
                this.Ene1eOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1eOption1);
                this.Ene1eOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1eOption2);
                this.Ene1eOption3Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1eOption3);
                this.Ene1fCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene1f);
                this.Ene2aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene2a);
                this.Ene2bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene2b);
                this.Ene2cCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene2c);
                this.Ene2dCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene2d);
                this.Ene3aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene3a);
                this.Ene3aOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene3aOption1);
                this.Ene3aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene3aOption2);
                this.Ene3bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene3b);
                this.Ene5aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene5a);
                this.Ene6aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene6a);
                this.Ene6bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Ene6b);

                // Checkboxes for both the urban and rural options are set whatever the rural flag
                // is, matching the option text filled earlier.
                this.Tra1UrbanOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1UrbanOption1);
                this.Tra1UrbanOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1UrbanOption2);
                this.Tra1RuralOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1RuralOption1);
                this.Tra1RuralOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1RuralOption2);
                this.Tra1RuralOption3Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1RuralOption3);
                this.Tra1RuralOption4Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Tra1RuralOption4);

                this.Pol1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Pol1a);
                this.Pol1aOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Pol1aOption1);
                this.Pol1aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Pol1aOption2);

                this.Wat1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1a);
                this.Wat1bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1b);
                this.Wat1cCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1c);
                this.Wat1cOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1cOption1);
                this.Wat1cOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1cOption2);
                this.Wat1cOption3Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1cOption3);
                this.Wat1dCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1d);
                this.Wat1eCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1e);
                this.Wat1fCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1f);
                this.Wat1gCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1g);
                this.Wat1hCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1h);
                this.Wat1iCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat1i);
                this.Wat2aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Wat2a);

                this.Hea1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea1a);
                this.Hea2aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea2a);
                this.Hea3aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea3a);
                this.Hea3aOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea3aOption1);
                this.Hea3aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea3aOption2);
                this.Hea3aOption3Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea3aOption3);
                this.Hea3aOption4Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Hea3aOption4);

                this.Was1aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was1a);
                this.Was1bCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was1b);
                this.Was1cCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was1c);
                this.Was1dCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was1d);
                this.Was2aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was2a);
                this.Was2aOption1Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was2aOption1);
                this.Was2aOption2Compliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was2aOption2);
                this.Was3aCompliant.Checked = ConvertAdapter.ToBoolean(ecoHomes.Was3a);

                // StopEvents is cleared only after every control has been filled. On the retrieval
                // failure path it was never set.
                this.StopEvents = false;
                // The baseline snapshot comes from CurrentEcohomes, which holds any values
                // recalculated by the RdSAP check. It does not come from ecoHomes.
                this.InitialEcohomes = (Ecohomes)this.CurrentEcohomes.Clone();
            }
        }
    }
}
