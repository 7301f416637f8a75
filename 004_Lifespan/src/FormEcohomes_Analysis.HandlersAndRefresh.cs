/*
 * Drives the what-if side of the Ecohomes analysis form. Ticking a compliance box rewrites one
 * column of the what-if assessment table to full credits, or back to the current values. The
 * handler then recalculates the overall assessment and the average, and
 * RefreshFromOverallAssessment pushes every figure and compliance tick back onto the form. The
 * StopEvents flag is shared between these two, because the refresh sets checkboxes that would
 * otherwise re-enter the tick handler. The two report menu items hand copies of the ticked list
 * and the what-if table to a business object and run its report on a separate thread, with a
 * progress form listening to its events.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
    public partial class FormEcohomes_Analysis : Form
    {
        /// <summary>
        /// Both help entry points, the title-bar help button and the help request, open the same
        /// topic key, so a change to that key has to be made in both handlers.
        /// </summary>
        private void FormEcohomes_Analysis_HelpButtonClicked(object sender, CancelEventArgs e)
        {
            Utilities.ShowHelp("FormEcohomes_Analysis");
        }

        private void FormEcohomes_Analysis_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("FormEcohomes_Analysis");
        }

        /// <summary>
        /// Shared handler for the per-item compliance checkboxes. It relies on a naming rule: the
        /// checkbox name minus "Compliant" must be a column of both the what-if and current tables
        /// and a key that GetAvailableCredits accepts, e.g. Wat1cCompliant gives Wat1c. Ticking
        /// writes the full available credits into every row. Unticking restores each row's cell
        /// from the current table at the same row index, so both tables must hold the same rows in
        /// the same order.
        /// </summary>
        private void ComplianceCheckbox_CheckedChanged(object sender, EventArgs e)
        {
            // StopEvents is set while RefreshFromOverallAssessment rewrites the compliance boxes.
            // Without this return, each programmatic Checked change would run this handler again
            // and recurse back through the refresh.
            if (StopEvents) return;
            // Nothing in this method puts the cursor back to the default.
            Cursor.Current = Cursors.WaitCursor;

            //---Set up
            var chk = (CheckBox) sender;
            // A new business object is made for each tick and used here only for credit lookups
            // and recalculation, so no state from it carries over between ticks.
            var eco = new EcohomesBusObj();

            //---Remove Compliant from name, this gives the same as the column name
            string improveName = chk.Name.Replace("Compliant", "");

            //---First setup selected improvements
            if (chk.Checked)
                SelectedImprovements.Add(improveName);
            else
                SelectedImprovements.Remove(improveName);


            //---Now setup the Assessment
            short newScore = eco.GetAvailableCredits(improveName);

            //---Update the What If Assessment
            for (int x = 0; x < WhatIfEcohomesAssessments.Rows.Count; x++)
                //---Update the what if values
                WhatIfEcohomesAssessments.Rows[x][improveName] = chk.Checked ? newScore : CurrentEcohomesAssessments.Rows[x][improveName];

            // This must run after the loop so the totals include this tick.
            // RefreshFromOverallAssessment below reads this field rather than taking a parameter,
            // so the assignment has to come first.
            OverallEcohomesAssessment = eco.CalculateOverallEcohomesAssessment(WhatIfEcohomesAssessments);

            // The flag is raised only around the refresh and cleared in finally, so an exception
            // while updating controls still leaves later ticks working.
            StopEvents = true;
            try
            {
                RefreshFromOverallAssessment();
            }
            finally
            {
                StopEvents = false;
            }

            // The average is recomputed from the what-if table itself, not from the overall
            // assessment. The improvement parses the two label texts back to numbers and rounds to
            // two places: 14.567 potential minus 12.1 current gives 2.467, shown as 2.47. The
            // group improvement in the refresh is not rounded.
            PotentialAverageScore.Text = eco.CalculateAverageEcohomesScore(WhatIfEcohomesAssessments).ToString();
            PotentialAverageImprovement.Text =
                ConvertAdapter.ToString(Math.Round(ConvertAdapter.ToDouble(PotentialAverageScore.Text) -
                                                   ConvertAdapter.ToDouble(CurrentAverageScore.Text), 2));
        }


        private void Close_Click(object sender, EventArgs e)
        {
            Close();
        }


        /// <summary>
        /// Report generation runs off the UI thread. The try block covers only setup and starting
        /// the thread, so an exception thrown inside the report thread is not caught here. The
        /// cursor is restored as soon as the thread is launched, not when the report ends.
        /// </summary>
        private void selectedImprovementsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;
                var eco = new EcohomesBusObj();

                // The business object is handed copies of the ticks and the what-if table, so
                // further ticks made while the report is running do not reach the worker thread.
                eco.SelectedImprovements = new System.Collections.ArrayList(SelectedImprovements);
                // The current table is passed as the same object, not a copy. The tick handler
                // only reads that table, so ticks do not change it while the report runs.
                eco.CurrentEcohomesAssessments = CurrentEcohomesAssessments;
                eco.WhatIfEcohomesAssessments = WhatIfEcohomesAssessments.Copy();
                eco.TotalAwaitingImprovement = TotalAwaiting;

                // Each click creates its own progress form that shows only a bar, so two reports
                // started one after the other each report to a separate form.
                var progressForm = new PropertyAssetsProgressBar();
                progressForm.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                // The handlers are attached before the thread starts, so the first reset and
                // progress events raised by the report reach the progress form.
                eco.ResetProgressEvent += progressForm.ResetProgress;
                eco.UpdateProgressEvent += progressForm.UpdateProgress;
                // The nested cells object raises its own progress events, which are routed to the
                // same progress form so they update the same bar.
                eco.cells.UpdateProgressEvent += progressForm.UpdateProgress;
                eco.CancelledEvent += progressForm.Cancelled;

                // Show is used rather than ShowDialog, so the analysis form stays usable while the
                // report runs. Further ticks then change only the form's own tables, not the
                // copies handed over above.
                progressForm.Show();

                // A thread created this way is a foreground thread by default, so the process
                // keeps running until the report method returns even if every form is closed.
                new System.Threading.Thread(eco.GenerateWhatIfImprovementsReport)
                {Name = "GenerateExcelDocument"}.Start();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }


        /// <summary>
        /// The setup is identical to the selected-improvements report except for the worker method
        /// it runs. Any change to the copying or the event wiring should be made in both handlers.
        /// </summary>
        private void linkedMaintenanceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;
                var eco = new EcohomesBusObj();

                // Fresh copies are taken on each click, so two reports started back to back each
                // work on the ticks as they stood at their own click.
                eco.SelectedImprovements = new System.Collections.ArrayList(SelectedImprovements);
                eco.CurrentEcohomesAssessments = CurrentEcohomesAssessments;
                eco.WhatIfEcohomesAssessments = WhatIfEcohomesAssessments.Copy();
                eco.TotalAwaitingImprovement = TotalAwaiting;

                var progressForm = new PropertyAssetsProgressBar();
                progressForm.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                eco.ResetProgressEvent += progressForm.ResetProgress;
                eco.UpdateProgressEvent += progressForm.UpdateProgress;
                eco.cells.UpdateProgressEvent += progressForm.UpdateProgress;
                eco.CancelledEvent += progressForm.Cancelled;

                progressForm.Show();

                new System.Threading.Thread(eco.GenerateWhatIfLinkedWorksReport)
                {Name = "GenerateExcelDocument"}.Start();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }


        /// <summary>
        /// Copies every figure of OverallEcohomesAssessment into the label of the same name, then
        /// re-derives each compliance tick from those figures. Setting Checked raises
        /// CheckedChanged, so callers must set StopEvents first, as
        /// ComplianceCheckbox_CheckedChanged does; otherwise each tick change would recurse into
        /// this refresh.
        /// </summary>
        private void RefreshFromOverallAssessment()
        {
            //---Potential values
            PotentialGroupScore.Text = OverallEcohomesAssessment.Total.ToString();
            // The difference is parsed back from the two label texts, so CurrentGroupScore must
            // already hold a number. For example, a potential total of 48 against a current 41
            // shows 7.
            PotentialGroupImprovement.Text =
                ConvertAdapter.ToString(ConvertAdapter.ToDouble(PotentialGroupScore.Text) -
                                        ConvertAdapter.ToDouble(CurrentGroupScore.Text));
            // Each label takes the property of the same name. Adding a credit item means adding a
            // line here and, if it has a compliance box, a matching line in the block below.
            Man1.Text = OverallEcohomesAssessment.Man1.ToString();
            Man1a.Text = OverallEcohomesAssessment.Man1a.ToString();
            Man1b.Text = OverallEcohomesAssessment.Man1b.ToString();
            Man1bOption1.Text = OverallEcohomesAssessment.Man1bOption1.ToString();
            Man1bOption2.Text = OverallEcohomesAssessment.Man1bOption2.ToString();
            Man2.Text = OverallEcohomesAssessment.Man2.ToString();
            Man2a.Text = OverallEcohomesAssessment.Man2a.ToString();
            Man2b.Text = OverallEcohomesAssessment.Man2b.ToString();
            Man3.Text = OverallEcohomesAssessment.Man3.ToString();
            Man3a.Text = OverallEcohomesAssessment.Man3a.ToString();
            Man3b.Text = OverallEcohomesAssessment.Man3b.ToString();
            Man4.Text = OverallEcohomesAssessment.Man4.ToString();
            Man4a.Text = OverallEcohomesAssessment.Man4a.ToString();
            Man4aOption1a.Text = OverallEcohomesAssessment.Man4aOption1a.ToString();
            Man4aOption1b.Text = OverallEcohomesAssessment.Man4aOption1b.ToString();
            Man4aOption2.Text = OverallEcohomesAssessment.Man4aOption2.ToString();
            ManTotal.Text = OverallEcohomesAssessment.ManTotal.ToString();

            Ene1.Text = OverallEcohomesAssessment.Ene1.ToString();
            Ene1a.Text = OverallEcohomesAssessment.Ene1a.ToString();
            Ene1aOption1.Text = OverallEcohomesAssessment.Ene1aOption1.ToString();
            Ene1aOption2.Text = OverallEcohomesAssessment.Ene1aOption2.ToString();
            Ene1b.Text = OverallEcohomesAssessment.Ene1b.ToString();
            Ene1bOption1.Text = OverallEcohomesAssessment.Ene1bOption1.ToString();
            Ene1bOption2.Text = OverallEcohomesAssessment.Ene1bOption2.ToString();
            Ene1bOption3.Text = OverallEcohomesAssessment.Ene1bOption3.ToString();
            Ene1c.Text = OverallEcohomesAssessment.Ene1c.ToString();
            Ene1d.Text = OverallEcohomesAssessment.Ene1d.ToString();
            Ene1e.Text = OverallEcohomesAssessment.Ene1e.ToString();
            Ene1eOption1.Text = OverallEcohomesAssessment.Ene1eOption1.ToString();
            Ene1eOption2.Text = OverallEcohomesAssessment.Ene1eOption2.ToString();
            Ene1eOption3.Text = OverallEcohomesAssessment.Ene1eOption3.ToString();
            Ene1f.Text = OverallEcohomesAssessment.Ene1f.ToString();
            Ene2.Text = OverallEcohomesAssessment.Ene2.ToString();
            Ene2a.Text = OverallEcohomesAssessment.Ene2a.ToString();
            Ene2b.Text = OverallEcohomesAssessment.Ene2b.ToString();
            Ene2c.Text = OverallEcohomesAssessment.Ene2c.ToString();
            Ene2d.Text = OverallEcohomesAssessment.Ene2d.ToString();
            Ene3.Text = OverallEcohomesAssessment.Ene3.ToString();
            Ene3a.Text = OverallEcohomesAssessment.Ene3a.ToString();
            Ene3aOption1.Text = OverallEcohomesAssessment.Ene3aOption1.ToString();
            Ene3aOption2.Text = OverallEcohomesAssessment.Ene3aOption2.ToString();
            Ene3b.Text = OverallEcohomesAssessment.Ene3b.ToString();
            Ene4.Text = OverallEcohomesAssessment.Ene4.ToString();
            Ene4a.Text = OverallEcohomesAssessment.Ene4a.ToString();
            Ene5.Text = OverallEcohomesAssessment.Ene5.ToString();
            Ene5a.Text = OverallEcohomesAssessment.Ene5a.ToString();
            Ene6.Text = OverallEcohomesAssessment.Ene6.ToString();
            Ene6a.Text = OverallEcohomesAssessment.Ene6a.ToString();
            Ene6b.Text = OverallEcohomesAssessment.Ene6b.ToString();
            EneTotal.Text = OverallEcohomesAssessment.EneTotal.ToString();

            Tra1.Text = OverallEcohomesAssessment.Tra1.ToString();
            Tra1Rural.Text = OverallEcohomesAssessment.Tra1Rural.ToString();
            Tra1Urban.Text = OverallEcohomesAssessment.Tra1Urban.ToString();
            Tra1UrbanOption1.Text = OverallEcohomesAssessment.Tra1UrbanOption1.ToString();
            Tra1UrbanOption2.Text = OverallEcohomesAssessment.Tra1UrbanOption2.ToString();
            Tra1RuralOption1.Text = OverallEcohomesAssessment.Tra1RuralOption1.ToString();
            Tra1RuralOption2.Text = OverallEcohomesAssessment.Tra1RuralOption2.ToString();
            Tra1RuralOption3.Text = OverallEcohomesAssessment.Tra1RuralOption3.ToString();
            Tra1RuralOption4.Text = OverallEcohomesAssessment.Tra1RuralOption4.ToString();
            TraTotal.Text = OverallEcohomesAssessment.TraTotal.ToString();

            Pol1.Text = OverallEcohomesAssessment.Pol1.ToString();
            Pol1a.Text = OverallEcohomesAssessment.Pol1a.ToString();
            Pol1aOption1.Text = OverallEcohomesAssessment.Pol1aOption1.ToString();
            Pol1aOption2.Text = OverallEcohomesAssessment.Pol1aOption2.ToString();
            PolTotal.Text = OverallEcohomesAssessment.PolTotal.ToString();

            Wat1.Text = OverallEcohomesAssessment.Wat1.ToString();
            Wat1a.Text = OverallEcohomesAssessment.Wat1a.ToString();
            Wat1b.Text = OverallEcohomesAssessment.Wat1b.ToString();
            Wat1c.Text = OverallEcohomesAssessment.Wat1c.ToString();
            Wat1cOption1.Text = OverallEcohomesAssessment.Wat1cOption1.ToString();
            Wat1cOption2.Text = OverallEcohomesAssessment.Wat1cOption2.ToString();
            Wat1cOption3.Text = OverallEcohomesAssessment.Wat1cOption3.ToString();
            Wat1d.Text = OverallEcohomesAssessment.Wat1d.ToString();
            Wat1e.Text = OverallEcohomesAssessment.Wat1e.ToString();
            Wat1f.Text = OverallEcohomesAssessment.Wat1f.ToString();
            Wat1g.Text = OverallEcohomesAssessment.Wat1g.ToString();
            Wat1h.Text = OverallEcohomesAssessment.Wat1h.ToString();
            Wat1i.Text = OverallEcohomesAssessment.Wat1i.ToString();
            Wat2.Text = OverallEcohomesAssessment.Wat2.ToString();
            Wat2a.Text = OverallEcohomesAssessment.Wat2a.ToString();
            WatTotal.Text = OverallEcohomesAssessment.WatTotal.ToString();

            Hea1.Text = OverallEcohomesAssessment.Hea1.ToString();
            Hea1a.Text = OverallEcohomesAssessment.Hea1a.ToString();
            Hea2.Text = OverallEcohomesAssessment.Hea2.ToString();
            Hea2a.Text = OverallEcohomesAssessment.Hea2a.ToString();
            Hea3.Text = OverallEcohomesAssessment.Hea3.ToString();
            Hea3a.Text = OverallEcohomesAssessment.Hea3a.ToString();
            Hea3aOption1.Text = OverallEcohomesAssessment.Hea3aOption1.ToString();
            Hea3aOption2.Text = OverallEcohomesAssessment.Hea3aOption2.ToString();
            Hea3aOption3.Text = OverallEcohomesAssessment.Hea3aOption3.ToString();
            Hea3aOption4.Text = OverallEcohomesAssessment.Hea3aOption4.ToString();
            HeaTotal.Text = OverallEcohomesAssessment.HeaTotal.ToString();

            Was1.Text = OverallEcohomesAssessment.Was1.ToString();
            Was1a.Text = OverallEcohomesAssessment.Was1a.ToString();
            Was1b.Text = OverallEcohomesAssessment.Was1b.ToString();
            Was1c.Text = OverallEcohomesAssessment.Was1c.ToString();
            Was1d.Text = OverallEcohomesAssessment.Was1d.ToString();
            Was2.Text = OverallEcohomesAssessment.Was2.ToString();
            Was2a.Text = OverallEcohomesAssessment.Was2a.ToString();
            Was2aOption1.Text = OverallEcohomesAssessment.Was2aOption1.ToString();
            Was2aOption2.Text = OverallEcohomesAssessment.Was2aOption2.ToString();
            Was3.Text = OverallEcohomesAssessment.Was3.ToString();
            Was3a.Text = OverallEcohomesAssessment.Was3a.ToString();
            WasTotal.Text = OverallEcohomesAssessment.WasTotal.ToString();

            // A box is ticked exactly when the item's overall value equals its full available
            // credits. So after a user tick, the box stays checked only if
            // CalculateOverallEcohomesAssessment returned that full figure for the item. Labels
            // without a line below, such as the totals and Ene4a, get no compliance state from
            // this method.
            var eco = new EcohomesBusObj();

            //---Update the compliance
            Man1aCompliant.Checked = eco.GetAvailableCredits("Man1a") == OverallEcohomesAssessment.Man1a;
            Man1bCompliant.Checked = eco.GetAvailableCredits("Man1b") == OverallEcohomesAssessment.Man1b;
            Man1bOption1Compliant.Checked =
                eco.GetAvailableCredits("Man1bOption1") == OverallEcohomesAssessment.Man1bOption1;
            Man1bOption2Compliant.Checked =
                eco.GetAvailableCredits("Man1bOption2") == OverallEcohomesAssessment.Man1bOption2;
            Man2aCompliant.Checked = eco.GetAvailableCredits("Man2a") == OverallEcohomesAssessment.Man2a;
            Man2bCompliant.Checked = eco.GetAvailableCredits("Man2b") == OverallEcohomesAssessment.Man2b;
            Man3aCompliant.Checked = eco.GetAvailableCredits("Man3a") == OverallEcohomesAssessment.Man3a;
            Man3bCompliant.Checked = eco.GetAvailableCredits("Man3b") == OverallEcohomesAssessment.Man3b;
            Man4aCompliant.Checked = eco.GetAvailableCredits("Man4a") == OverallEcohomesAssessment.Man4a;
            Man4aOption1aCompliant.Checked =
                eco.GetAvailableCredits("Man4aOption1a") == OverallEcohomesAssessment.Man4aOption1a;
            Man4aOption1bCompliant.Checked =
                eco.GetAvailableCredits("Man4aOption1b") == OverallEcohomesAssessment.Man4aOption1b;
            Man4aOption2Compliant.Checked =
                eco.GetAvailableCredits("Man4aOption2") == OverallEcohomesAssessment.Man4aOption2;

            Ene1aCompliant.Checked = eco.GetAvailableCredits("Ene1a") == OverallEcohomesAssessment.Ene1a;
            Ene1aOption1Compliant.Checked =
                eco.GetAvailableCredits("Ene1aOption1") == OverallEcohomesAssessment.Ene1aOption1;
            Ene1aOption2Compliant.Checked =
                eco.GetAvailableCredits("Ene1aOption2") == OverallEcohomesAssessment.Ene1aOption2;
            Ene1bCompliant.Checked = eco.GetAvailableCredits("Ene1b") == OverallEcohomesAssessment.Ene1b;
            Ene1bOption1Compliant.Checked =
                eco.GetAvailableCredits("Ene1bOption1") == OverallEcohomesAssessment.Ene1bOption1;
            Ene1bOption2Compliant.Checked =
                eco.GetAvailableCredits("Ene1bOption2") == OverallEcohomesAssessment.Ene1bOption2;
            Ene1bOption3Compliant.Checked =
                eco.GetAvailableCredits("Ene1bOption3") == OverallEcohomesAssessment.Ene1bOption3;
            Ene1cCompliant.Checked = eco.GetAvailableCredits("Ene1c") == OverallEcohomesAssessment.Ene1c;
            Ene1dCompliant.Checked = eco.GetAvailableCredits("Ene1d") == OverallEcohomesAssessment.Ene1d;
            Ene1eCompliant.Checked = eco.GetAvailableCredits("Ene1e") == OverallEcohomesAssessment.Ene1e;
            Ene1eOption1Compliant.Checked =
                eco.GetAvailableCredits("Ene1eOption1") == OverallEcohomesAssessment.Ene1eOption1;
            Ene1eOption2Compliant.Checked =
                eco.GetAvailableCredits("Ene1eOption2") == OverallEcohomesAssessment.Ene1eOption2;
            Ene1eOption3Compliant.Checked =
                eco.GetAvailableCredits("Ene1eOption3") == OverallEcohomesAssessment.Ene1eOption3;
            Ene1fCompliant.Checked = eco.GetAvailableCredits("Ene1f") == OverallEcohomesAssessment.Ene1f;
            Ene2aCompliant.Checked = eco.GetAvailableCredits("Ene2a") == OverallEcohomesAssessment.Ene2a;
            Ene2bCompliant.Checked = eco.GetAvailableCredits("Ene2b") == OverallEcohomesAssessment.Ene2b;
            Ene2cCompliant.Checked = eco.GetAvailableCredits("Ene2c") == OverallEcohomesAssessment.Ene2c;
            Ene2dCompliant.Checked = eco.GetAvailableCredits("Ene2d") == OverallEcohomesAssessment.Ene2d;
            Ene3aCompliant.Checked = eco.GetAvailableCredits("Ene3a") == OverallEcohomesAssessment.Ene3a;
            Ene3aOption1Compliant.Checked =
                eco.GetAvailableCredits("Ene3aOption1") == OverallEcohomesAssessment.Ene3aOption1;
            Ene3aOption2Compliant.Checked =
                eco.GetAvailableCredits("Ene3aOption2") == OverallEcohomesAssessment.Ene3aOption2;
            Ene3bCompliant.Checked = eco.GetAvailableCredits("Ene3b") == OverallEcohomesAssessment.Ene3b;
            Ene5aCompliant.Checked = eco.GetAvailableCredits("Ene5a") == OverallEcohomesAssessment.Ene5a;
            Ene6aCompliant.Checked = eco.GetAvailableCredits("Ene6a") == OverallEcohomesAssessment.Ene6a;
            Ene6bCompliant.Checked = eco.GetAvailableCredits("Ene6b") == OverallEcohomesAssessment.Ene6b;

            // Both Tra1 variants compare against the credit figure for the key "Tra1", rather than
            // a key built from their own names as the other boxes do.
            Tra1RuralCompliant.Checked = eco.GetAvailableCredits("Tra1") == OverallEcohomesAssessment.Tra1Rural;
            Tra1UrbanCompliant.Checked = eco.GetAvailableCredits("Tra1") == OverallEcohomesAssessment.Tra1Urban;
            Tra1UrbanOption1Compliant.Checked =
                eco.GetAvailableCredits("Tra1UrbanOption1") == OverallEcohomesAssessment.Tra1UrbanOption1;
            Tra1UrbanOption2Compliant.Checked =
                eco.GetAvailableCredits("Tra1UrbanOption2") == OverallEcohomesAssessment.Tra1UrbanOption2;
            Tra1RuralOption1Compliant.Checked =
                eco.GetAvailableCredits("Tra1RuralOption1") == OverallEcohomesAssessment.Tra1RuralOption1;
            Tra1RuralOption2Compliant.Checked =
                eco.GetAvailableCredits("Tra1RuralOption2") == OverallEcohomesAssessment.Tra1RuralOption2;
            Tra1RuralOption3Compliant.Checked =
                eco.GetAvailableCredits("Tra1RuralOption3") == OverallEcohomesAssessment.Tra1RuralOption3;
            Tra1RuralOption4Compliant.Checked =
                eco.GetAvailableCredits("Tra1RuralOption4") == OverallEcohomesAssessment.Tra1RuralOption4;

            Pol1aCompliant.Checked = eco.GetAvailableCredits("Pol1a") == OverallEcohomesAssessment.Pol1a;
            Pol1aOption1Compliant.Checked =
                eco.GetAvailableCredits("Pol1aOption1") == OverallEcohomesAssessment.Pol1aOption1;
            Pol1aOption2Compliant.Checked =
                eco.GetAvailableCredits("Pol1aOption2") == OverallEcohomesAssessment.Pol1aOption2;

            Wat1aCompliant.Checked = eco.GetAvailableCredits("Wat1a") == OverallEcohomesAssessment.Wat1a;
            Wat1bCompliant.Checked = eco.GetAvailableCredits("Wat1b") == OverallEcohomesAssessment.Wat1b;
            Wat1cCompliant.Checked = eco.GetAvailableCredits("Wat1c") == OverallEcohomesAssessment.Wat1c;
            Wat1cOption1Compliant.Checked =
                eco.GetAvailableCredits("Wat1cOption1") == OverallEcohomesAssessment.Wat1cOption1;
            Wat1cOption2Compliant.Checked =
                eco.GetAvailableCredits("Wat1cOption2") == OverallEcohomesAssessment.Wat1cOption2;
            Wat1cOption3Compliant.Checked =
                eco.GetAvailableCredits("Wat1cOption3") == OverallEcohomesAssessment.Wat1cOption3;
            Wat1dCompliant.Checked = eco.GetAvailableCredits("Wat1d") == OverallEcohomesAssessment.Wat1d;
            Wat1eCompliant.Checked = eco.GetAvailableCredits("Wat1e") == OverallEcohomesAssessment.Wat1e;
            Wat1fCompliant.Checked = eco.GetAvailableCredits("Wat1f") == OverallEcohomesAssessment.Wat1f;
            Wat1gCompliant.Checked = eco.GetAvailableCredits("Wat1g") == OverallEcohomesAssessment.Wat1g;
            Wat1hCompliant.Checked = eco.GetAvailableCredits("Wat1h") == OverallEcohomesAssessment.Wat1h;
            Wat1iCompliant.Checked = eco.GetAvailableCredits("Wat1i") == OverallEcohomesAssessment.Wat1i;
            Wat2aCompliant.Checked = eco.GetAvailableCredits("Wat2a") == OverallEcohomesAssessment.Wat2a;

            Hea1aCompliant.Checked = eco.GetAvailableCredits("Hea1a") == OverallEcohomesAssessment.Hea1a;
            Hea2aCompliant.Checked = eco.GetAvailableCredits("Hea2a") == OverallEcohomesAssessment.Hea2a;
            Hea3aCompliant.Checked = eco.GetAvailableCredits("Hea3a") == OverallEcohomesAssessment.Hea3a;
            Hea3aOption1Compliant.Checked =
                eco.GetAvailableCredits("Hea3aOption1") == OverallEcohomesAssessment.Hea3aOption1;
            Hea3aOption2Compliant.Checked =
                eco.GetAvailableCredits("Hea3aOption2") == OverallEcohomesAssessment.Hea3aOption2;
            Hea3aOption3Compliant.Checked =
                eco.GetAvailableCredits("Hea3aOption3") == OverallEcohomesAssessment.Hea3aOption3;
            Hea3aOption4Compliant.Checked =
                eco.GetAvailableCredits("Hea3aOption4") == OverallEcohomesAssessment.Hea3aOption4;

            Was1aCompliant.Checked = eco.GetAvailableCredits("Was1a") == OverallEcohomesAssessment.Was1a;
            Was1bCompliant.Checked = eco.GetAvailableCredits("Was1b") == OverallEcohomesAssessment.Was1b;
            Was1cCompliant.Checked = eco.GetAvailableCredits("Was1c") == OverallEcohomesAssessment.Was1c;
            Was1dCompliant.Checked = eco.GetAvailableCredits("Was1d") == OverallEcohomesAssessment.Was1d;
            Was2aCompliant.Checked = eco.GetAvailableCredits("Was2a") == OverallEcohomesAssessment.Was2a;
            Was2aOption1Compliant.Checked =
                eco.GetAvailableCredits("Was2aOption1") == OverallEcohomesAssessment.Was2aOption1;
            Was2aOption2Compliant.Checked =
                eco.GetAvailableCredits("Was2aOption2") == OverallEcohomesAssessment.Was2aOption2;
            Was3aCompliant.Checked = eco.GetAvailableCredits("Was3a") == OverallEcohomesAssessment.Was3a;
        }


        /// <summary>
        /// Opens the rates headers form modally, and ShowDialog blocks this form until that form
        /// closes. The wait cursor is set before construction so it shows while that form loads.
        /// </summary>
        private void maintenanceLinkToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            var obj = new FormRatesHeadersDetails();
            obj.ShowDialog();
        }
    }
}
