/*
 * Loads the filtered Ecohomes assessments, each with its property's address, into a current table
 * and a separate what-if table, then works out the group figures shown on the form. The overall
 * assessment built from the current table feeds the group score labels and, at the end, the
 * per-criterion labels and compliance ticks. A single pass over the rows counts, for each credit,
 * how many assessments score below its available credits. Those counts fill TotalAwaiting, the
 * "Pr" labels and the Enabled state of the compliance boxes, and the checkbox and report handlers
 * in the other part of this class work from all of this state.
 */
using System;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    public partial class FormEcohomes_Analysis : System.Windows.Forms.Form
    {
        #region Methods
        /// <summary>
        /// The steps run in a fixed order: the tables, then the overall figures, then the awaiting
        /// counts, then the labels and boxes built from those counts, and last
        /// RefreshFromOverallAssessment, which depends on the group score written near the start.
        /// Any exception skips the remaining steps, reports the error and closes the form.
        /// </summary>
        public void LoadFormData()
        {
            // Joins each assessment to its property so the address columns come with it, limited
            // to the property codes from the current filter and sorted by UPRN.
            string strSelect = "select [UPRN], Address1, Address2, Town, County, Postcode, [Surveys - Ecohomes].* " +
                           "from [Surveys - Ecohomes] inner join [Surveys - Properties] " +
                           "on [Surveys - Properties].[PropertyCode] = [Surveys - Ecohomes].[PropertyCode] " +
                           "where [Surveys - Properties].[PropertyCode] in " +
                           Utilities.GetPropertyCodeInCriteria((Utilities.paApply.paApplyAll)) +
                           " order by [UPRN]";
            // Created outside the try so the finally block can always dispose it, even when a
            // query fails.
            SQLServer datab = Utilities.CreateSqlServer();
            // One business object handles the overall and average calculations and every
            // GetAvailableCredits lookup in the row loop, where it is asked once per credit for
            // each row.
            EcohomesBusObj BusObj = new EcohomesBusObj();
            // Used here only to turn each DataRow into a typed Ecohomes object. The queries
            // themselves go through datab.
            EcohomesDao EcohomesDao = new EcohomesDao();
            // Holds one row at a time. It is replaced on each pass of the loop and is not kept
            // afterwards.
            Ecohomes EcohomesValues;
            int intRows;
            // Running sum of one SAP value per row. It is a double, so the division for the
            // average happens before the result is truncated to a whole number.
            double dblTotSapRating = 0.0;
            // Counts rows whose Tra1IsRural is true. The urban total shown later is the row count
            // minus this value, not a separate count.
            int intTotalRural = 0;

            // The catch covers the queries, the calculations and every label update, so a failure
            // at any step leads to the same error report and the same close.
            try
            {
                // Set before the two queries run and reset in the finally, so the wait cursor
                // covers the whole load, including the row loop.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;
                // Current holds the assessments as saved and is never edited here.
                CurrentEcohomesAssessments = datab.GetDataTable(strSelect);
                // The same query is run a second time so the what-if table is a separate copy, and
                // what-if edits cannot change the current figures.
                WhatIfEcohomesAssessments = datab.GetDataTable(strSelect);

                // determine the overall current values ready for updating on the form
                OverallEcohomesAssessment = BusObj.CalculateOverallEcohomesAssessment(CurrentEcohomesAssessments);
                CurrentAverageScore.Text = ConvertAdapter.ToString(BusObj.CalculateAverageEcohomesScore(CurrentEcohomesAssessments));
                // Nothing has been marked compliant yet, so the potential average starts equal to
                // the current one.
                PotentialAverageScore.Text = CurrentAverageScore.Text;
                // Counts every row from the filtered query, so it equals the rural count plus the
                // urban count written after the loop.
                TotalAssessments.Text = CurrentEcohomesAssessments.Rows.Count.ToString();
                // Written before RefreshFromOverallAssessment runs at the end of the try, which
                // subtracts this text from the potential group score. Both come from the same
                // overall assessment at load, so the improvement starts at 0. For example, a total
                // of 41 shows as 41 current, 41 potential and an improvement of 0.
                CurrentGroupScore.Text = OverallEcohomesAssessment.Total.ToString();

                // set up the variables for determining how many assessments are awaiting credits
                TotalAwaiting.Man1 = 0;
                // The loop below only ever increments these counters, so they are set to zero here
                // first. Without this, a second call to LoadFormData would add the new counts on
                // top of the old ones.
                TotalAwaiting.Man1a = 0;
                TotalAwaiting.Man1b = 0;
                TotalAwaiting.Man1bOption1 = 0;
                TotalAwaiting.Man1bOption2 = 0;
                TotalAwaiting.Man2 = 0;
                TotalAwaiting.Man2a = 0;
                TotalAwaiting.Man2b = 0;
                TotalAwaiting.Man3 = 0;
                TotalAwaiting.Man3a = 0;
                TotalAwaiting.Man3b = 0;
                TotalAwaiting.Man4 = 0;
                TotalAwaiting.Man4a = 0;
                TotalAwaiting.Man4aOption1a = 0;
                TotalAwaiting.Man4aOption1b = 0;
                TotalAwaiting.Man4aOption2 = 0;
                TotalAwaiting.ManTotal = 0;

                // The Ene counters for the numbered credits, the lettered sub-credits, the options
                // and EneTotal are each kept separately, so one row can add to several of them.
                TotalAwaiting.Ene1 = 0;
                TotalAwaiting.Ene1a = 0;
                TotalAwaiting.Ene1aOption1 = 0;
                TotalAwaiting.Ene1aOption2 = 0;
                TotalAwaiting.Ene1b = 0;
                TotalAwaiting.Ene1bOption1 = 0;
                TotalAwaiting.Ene1bOption2 = 0;
                TotalAwaiting.Ene1bOption3 = 0;
                TotalAwaiting.Ene1c = 0;
                TotalAwaiting.Ene1d = 0;
                TotalAwaiting.Ene1e = 0;
                TotalAwaiting.Ene1eOption1 = 0;
                TotalAwaiting.Ene1eOption2 = 0;
                TotalAwaiting.Ene1eOption3 = 0;
                TotalAwaiting.Ene1f = 0;
                TotalAwaiting.Ene2 = 0;
                TotalAwaiting.Ene2a = 0;
                TotalAwaiting.Ene2b = 0;
                TotalAwaiting.Ene2c = 0;
                TotalAwaiting.Ene2d = 0;
                TotalAwaiting.Ene3 = 0;
                TotalAwaiting.Ene3a = 0;
                TotalAwaiting.Ene3aOption1 = 0;
                TotalAwaiting.Ene3aOption2 = 0;
                TotalAwaiting.Ene3b = 0;
                // The Ene4 group is reset with 0.0 literals rather than 0, so these fields hold
                // double values. In the loop, the Ene4 counters still grow by exactly 1 for each
                // row that qualifies.
                TotalAwaiting.Ene4 = 0.0;
                TotalAwaiting.Ene4CurrentRdSapValue = 0.0;
                TotalAwaiting.Ene4TypicalSapValue = 0.0;
                TotalAwaiting.Ene4a = 0.0;
                TotalAwaiting.Ene4aOption1 = 0.0;
                TotalAwaiting.Ene4aOption2 = 0.0;
                TotalAwaiting.Ene5 = 0;
                TotalAwaiting.Ene5a = 0;
                TotalAwaiting.Ene6 = 0;
                TotalAwaiting.Ene6a = 0;
                TotalAwaiting.Ene6b = 0;
                // EneTotal is also reset with 0.0. It counts rows whose Ene section total is below
                // the credits for the "EneTotal" key.
                TotalAwaiting.EneTotal = 0.0;

                // Only the Tra1 parent, its six options and TraTotal are reset here. The rural and
                // urban split is not held in TotalAwaiting but comes from intTotalRural.
                TotalAwaiting.Tra1 = 0;
                TotalAwaiting.Tra1UrbanOption1 = 0;
                TotalAwaiting.Tra1UrbanOption2 = 0;
                TotalAwaiting.Tra1RuralOption1 = 0;
                TotalAwaiting.Tra1RuralOption2 = 0;
                TotalAwaiting.Tra1RuralOption3 = 0;
                TotalAwaiting.Tra1RuralOption4 = 0;
                TotalAwaiting.TraTotal = 0;

                TotalAwaiting.Pol1 = 0;
                TotalAwaiting.Pol1a = 0;
                TotalAwaiting.Pol1aOption1 = 0;
                TotalAwaiting.Pol1aOption2 = 0;
                TotalAwaiting.PolTotal = 0;

                // Wat1 has nine lettered sub-credits, a to i, and each one has its own counter
                // here and its own label and box later.
                TotalAwaiting.Wat1 = 0;
                TotalAwaiting.Wat1a = 0;
                TotalAwaiting.Wat1b = 0;
                TotalAwaiting.Wat1c = 0;
                TotalAwaiting.Wat1cOption1 = 0;
                TotalAwaiting.Wat1cOption2 = 0;
                TotalAwaiting.Wat1cOption3 = 0;
                TotalAwaiting.Wat1d = 0;
                TotalAwaiting.Wat1e = 0;
                TotalAwaiting.Wat1f = 0;
                TotalAwaiting.Wat1g = 0;
                TotalAwaiting.Wat1h = 0;
                TotalAwaiting.Wat1i = 0;
                TotalAwaiting.Wat2 = 0;
                TotalAwaiting.Wat2a = 0;
                TotalAwaiting.WatTotal = 0;

                TotalAwaiting.Hea1 = 0;
                TotalAwaiting.Hea1a = 0;
                TotalAwaiting.Hea2 = 0;
                TotalAwaiting.Hea2a = 0;
                TotalAwaiting.Hea3 = 0;
                TotalAwaiting.Hea3a = 0;
                TotalAwaiting.Hea3aOption1 = 0;
                TotalAwaiting.Hea3aOption2 = 0;
                TotalAwaiting.Hea3aOption3 = 0;
                TotalAwaiting.Hea3aOption4 = 0;
                TotalAwaiting.HeaTotal = 0;

                TotalAwaiting.Was1 = 0;
                TotalAwaiting.Was1a = 0;
                TotalAwaiting.Was1b = 0;
                TotalAwaiting.Was1c = 0;
                TotalAwaiting.Was1d = 0;
                TotalAwaiting.Was2 = 0;
                TotalAwaiting.Was2a = 0;
                TotalAwaiting.Was2aOption1 = 0;
                TotalAwaiting.Was2aOption2 = 0;
                TotalAwaiting.Was3 = 0;
                TotalAwaiting.Was3a = 0;
                TotalAwaiting.WasTotal = 0;

                // loop through the assessments checking for awaiting Scores
                for (intRows = 0; intRows < CurrentEcohomesAssessments.Rows.Count; intRows++)
                {
                    // Each row is converted to a typed object so the credit fields can be compared
                    // by name instead of by column lookup.
                    EcohomesValues = EcohomesDao.DatarowToEcohomes(CurrentEcohomesAssessments.Rows[intRows]);
                    // The same flag is tested again below to decide which Tra1 options a row can
                    // count towards. A row counted here can add only to the rural option counters.
                    if (EcohomesValues.Tra1IsRural == true)
                        intTotalRural++;

                    // The current RdSAP value is used when it is above zero, otherwise the typical
                    // SAP value. For example, rows with RdSAP 60 and RdSAP 0 with typical 45 add
                    // up to 105, so the average shown is (int)(105 / 2) = 52. With no rows, the
                    // average shown is 0 instead of dividing by zero.
                    if (EcohomesValues.Ene4CurrentRdSapValue > 0.0)
                        dblTotSapRating += EcohomesValues.Ene4CurrentRdSapValue;
                    else
                        dblTotSapRating += EcohomesValues.Ene4TypicalSapValue;

                    // man
                    if (EcohomesValues.Man1 < BusObj.GetAvailableCredits("Man1")) TotalAwaiting.Man1++;
                    // A home counts as awaiting a credit when its score is below the credits
                    // available for that key. The string key must match the field name exactly, or
                    // the comparison uses the wrong maximum.
                    if (EcohomesValues.Man1a < BusObj.GetAvailableCredits("Man1a")) TotalAwaiting.Man1a++;
                    // Man1b and its two options are tested independently. A row below the maximum
                    // on Man1b and on both options adds one to each of the three counters.
                    if (EcohomesValues.Man1b < BusObj.GetAvailableCredits("Man1b")) TotalAwaiting.Man1b++;
                    if (EcohomesValues.Man1bOption1 < BusObj.GetAvailableCredits("Man1bOption1")) TotalAwaiting.Man1bOption1++;
                    if (EcohomesValues.Man1bOption2 < BusObj.GetAvailableCredits("Man1bOption2")) TotalAwaiting.Man1bOption2++;
                    // The lookup is repeated for every row. If GetAvailableCredits returned 2 for
                    // "Man2" and three rows scored 0, 2 and 1, the Man2 counter would end at 2.
                    if (EcohomesValues.Man2 < BusObj.GetAvailableCredits("Man2")) TotalAwaiting.Man2++;
                    if (EcohomesValues.Man2a < BusObj.GetAvailableCredits("Man2a")) TotalAwaiting.Man2a++;
                    if (EcohomesValues.Man2b < BusObj.GetAvailableCredits("Man2b")) TotalAwaiting.Man2b++;
                    if (EcohomesValues.Man3 < BusObj.GetAvailableCredits("Man3")) TotalAwaiting.Man3++;
                    if (EcohomesValues.Man3a < BusObj.GetAvailableCredits("Man3a")) TotalAwaiting.Man3a++;
                    if (EcohomesValues.Man3b < BusObj.GetAvailableCredits("Man3b")) TotalAwaiting.Man3b++;
                    if (EcohomesValues.Man4 < BusObj.GetAvailableCredits("Man4")) TotalAwaiting.Man4++;
                    if (EcohomesValues.Man4a < BusObj.GetAvailableCredits("Man4a")) TotalAwaiting.Man4a++;
                    if (EcohomesValues.Man4aOption1a < BusObj.GetAvailableCredits("Man4aOption1a")) TotalAwaiting.Man4aOption1a++;
                    if (EcohomesValues.Man4aOption1b < BusObj.GetAvailableCredits("Man4aOption1b")) TotalAwaiting.Man4aOption1b++;
                    if (EcohomesValues.Man4aOption2 < BusObj.GetAvailableCredits("Man4aOption2")) TotalAwaiting.Man4aOption2++;
                    // Section totals are compared with their own credit key. This count does not
                    // depend on the individual Man counters above: a row adds here whenever its
                    // Man total is below the section maximum.
                    if (EcohomesValues.ManTotal < BusObj.GetAvailableCredits("ManTotal")) TotalAwaiting.ManTotal++;

                    // eco
                    if (EcohomesValues.Ene1 < BusObj.GetAvailableCredits("Ene1")) TotalAwaiting.Ene1++;
                    // Ene1a is tested on its own, separately from its two options on the next
                    // lines. Each of the three has its own key and counter.
                    if (EcohomesValues.Ene1a < BusObj.GetAvailableCredits("Ene1a")) TotalAwaiting.Ene1a++;
                    if (EcohomesValues.Ene1aOption1 < BusObj.GetAvailableCredits("Ene1aOption1")) TotalAwaiting.Ene1aOption1++;
                    if (EcohomesValues.Ene1aOption2 < BusObj.GetAvailableCredits("Ene1aOption2")) TotalAwaiting.Ene1aOption2++;
                    if (EcohomesValues.Ene1b < BusObj.GetAvailableCredits("Ene1b")) TotalAwaiting.Ene1b++;
                    if (EcohomesValues.Ene1bOption1 < BusObj.GetAvailableCredits("Ene1bOption1")) TotalAwaiting.Ene1bOption1++;
                    if (EcohomesValues.Ene1bOption2 < BusObj.GetAvailableCredits("Ene1bOption2")) TotalAwaiting.Ene1bOption2++;
                    if (EcohomesValues.Ene1bOption3 < BusObj.GetAvailableCredits("Ene1bOption3")) TotalAwaiting.Ene1bOption3++;
                    if (EcohomesValues.Ene1c < BusObj.GetAvailableCredits("Ene1c")) TotalAwaiting.Ene1c++;
                    if (EcohomesValues.Ene1d < BusObj.GetAvailableCredits("Ene1d")) TotalAwaiting.Ene1d++;
                    if (EcohomesValues.Ene1e < BusObj.GetAvailableCredits("Ene1e")) TotalAwaiting.Ene1e++;
                    if (EcohomesValues.Ene1eOption1 < BusObj.GetAvailableCredits("Ene1eOption1")) TotalAwaiting.Ene1eOption1++;
                    if (EcohomesValues.Ene1eOption2 < BusObj.GetAvailableCredits("Ene1eOption2")) TotalAwaiting.Ene1eOption2++;
                    if (EcohomesValues.Ene1eOption3 < BusObj.GetAvailableCredits("Ene1eOption3")) TotalAwaiting.Ene1eOption3++;
                    if (EcohomesValues.Ene1f < BusObj.GetAvailableCredits("Ene1f")) TotalAwaiting.Ene1f++;
                    if (EcohomesValues.Ene2 < BusObj.GetAvailableCredits("Ene2")) TotalAwaiting.Ene2++;
                    if (EcohomesValues.Ene2a < BusObj.GetAvailableCredits("Ene2a")) TotalAwaiting.Ene2a++;
                    if (EcohomesValues.Ene2b < BusObj.GetAvailableCredits("Ene2b")) TotalAwaiting.Ene2b++;
                    if (EcohomesValues.Ene2c < BusObj.GetAvailableCredits("Ene2c")) TotalAwaiting.Ene2c++;
                    if (EcohomesValues.Ene2d < BusObj.GetAvailableCredits("Ene2d")) TotalAwaiting.Ene2d++;
                    if (EcohomesValues.Ene3 < BusObj.GetAvailableCredits("Ene3")) TotalAwaiting.Ene3++;
                    if (EcohomesValues.Ene3a < BusObj.GetAvailableCredits("Ene3a")) TotalAwaiting.Ene3a++;
                    if (EcohomesValues.Ene3aOption1 < BusObj.GetAvailableCredits("Ene3aOption1")) TotalAwaiting.Ene3aOption1++;
                    if (EcohomesValues.Ene3aOption2 < BusObj.GetAvailableCredits("Ene3aOption2")) TotalAwaiting.Ene3aOption2++;
                    if (EcohomesValues.Ene3b < BusObj.GetAvailableCredits("Ene3b")) TotalAwaiting.Ene3b++;
                    // Ene4, its sub-credit and its options feed counters that get no label and no
                    // compliance box in this method. They reach only TotalAwaiting, which the
                    // report handlers pass to the business object as TotalAwaitingImprovement.
                    if (EcohomesValues.Ene4 < BusObj.GetAvailableCredits("Ene4")) TotalAwaiting.Ene4++;
                    if (EcohomesValues.Ene4a < BusObj.GetAvailableCredits("Ene4a")) TotalAwaiting.Ene4a++;
                    if (EcohomesValues.Ene4aOption1 < BusObj.GetAvailableCredits("Ene4aOption1")) TotalAwaiting.Ene4aOption1++;
                    if (EcohomesValues.Ene4aOption2 < BusObj.GetAvailableCredits("Ene4aOption2")) TotalAwaiting.Ene4aOption2++;
                    // Ene5 and Ene6 go back to the plain rule after the Ene4 group. Of these, only
                    // Ene5a, Ene6a and Ene6b get labels and boxes later.
                    if (EcohomesValues.Ene5 < BusObj.GetAvailableCredits("Ene5")) TotalAwaiting.Ene5++;
                    if (EcohomesValues.Ene5a < BusObj.GetAvailableCredits("Ene5a")) TotalAwaiting.Ene5a++;
                    if (EcohomesValues.Ene6 < BusObj.GetAvailableCredits("Ene6")) TotalAwaiting.Ene6++;
                    if (EcohomesValues.Ene6a < BusObj.GetAvailableCredits("Ene6a")) TotalAwaiting.Ene6a++;
                    if (EcohomesValues.Ene6b < BusObj.GetAvailableCredits("Ene6b")) TotalAwaiting.Ene6b++;
                    if (EcohomesValues.EneTotal < BusObj.GetAvailableCredits("EneTotal")) TotalAwaiting.EneTotal++;

                    // tra
                    if (EcohomesValues.Tra1 < BusObj.GetAvailableCredits("Tra1")) TotalAwaiting.Tra1++;
                    // Urban options are counted only for urban homes and rural options only for
                    // rural homes, so a home is never shown as awaiting an option that does not
                    // apply to its location.
                    if ((EcohomesValues.Tra1UrbanOption1 < BusObj.GetAvailableCredits("Tra1UrbanOption1")) && (EcohomesValues.Tra1IsRural == false)) TotalAwaiting.Tra1UrbanOption1++;
                    // Uses the same urban-only condition as the first urban option, so a rural row
                    // never adds here, whatever its score.
                    if ((EcohomesValues.Tra1UrbanOption2 < BusObj.GetAvailableCredits("Tra1UrbanOption2")) && (EcohomesValues.Tra1IsRural == false)) TotalAwaiting.Tra1UrbanOption2++;
                    // Rural options need Tra1IsRural to be true. For example, a rural row scoring
                    // below the maximum on every Tra1 option adds one to each of the four rural
                    // counters and nothing to the two urban ones.
                    if ((EcohomesValues.Tra1RuralOption1 < BusObj.GetAvailableCredits("Tra1RuralOption1")) && (EcohomesValues.Tra1IsRural == true)) TotalAwaiting.Tra1RuralOption1++;
                    if ((EcohomesValues.Tra1RuralOption2 < BusObj.GetAvailableCredits("Tra1RuralOption2")) && (EcohomesValues.Tra1IsRural == true)) TotalAwaiting.Tra1RuralOption2++;
                    if ((EcohomesValues.Tra1RuralOption3 < BusObj.GetAvailableCredits("Tra1RuralOption3")) && (EcohomesValues.Tra1IsRural == true)) TotalAwaiting.Tra1RuralOption3++;
                    if ((EcohomesValues.Tra1RuralOption4 < BusObj.GetAvailableCredits("Tra1RuralOption4")) && (EcohomesValues.Tra1IsRural == true)) TotalAwaiting.Tra1RuralOption4++;
                    // TraTotal, like the Tra1 parent, has no location condition, so every row,
                    // rural or urban, is tested against it.
                    if (EcohomesValues.TraTotal < BusObj.GetAvailableCredits("TraTotal")) TotalAwaiting.TraTotal++;

                    // pol
                    if (EcohomesValues.Pol1 < BusObj.GetAvailableCredits("Pol1")) TotalAwaiting.Pol1++;
                    // Pol1a and its two options follow the plain rule with no extra condition.
                    if (EcohomesValues.Pol1a < BusObj.GetAvailableCredits("Pol1a")) TotalAwaiting.Pol1a++;
                    if (EcohomesValues.Pol1aOption1 < BusObj.GetAvailableCredits("Pol1aOption1")) TotalAwaiting.Pol1aOption1++;
                    if (EcohomesValues.Pol1aOption2 < BusObj.GetAvailableCredits("Pol1aOption2")) TotalAwaiting.Pol1aOption2++;
                    if (EcohomesValues.PolTotal < BusObj.GetAvailableCredits("PolTotal")) TotalAwaiting.PolTotal++;

                    // wat
                    if (EcohomesValues.Wat1 < BusObj.GetAvailableCredits("Wat1")) TotalAwaiting.Wat1++;
                    // Each Wat1 sub-credit from a to i is a separate test, so one row can add to
                    // all nine counters and to Wat1 itself.
                    if (EcohomesValues.Wat1a < BusObj.GetAvailableCredits("Wat1a")) TotalAwaiting.Wat1a++;
                    if (EcohomesValues.Wat1b < BusObj.GetAvailableCredits("Wat1b")) TotalAwaiting.Wat1b++;
                    if (EcohomesValues.Wat1c < BusObj.GetAvailableCredits("Wat1c")) TotalAwaiting.Wat1c++;
                    if (EcohomesValues.Wat1cOption1 < BusObj.GetAvailableCredits("Wat1cOption1")) TotalAwaiting.Wat1cOption1++;
                    if (EcohomesValues.Wat1cOption2 < BusObj.GetAvailableCredits("Wat1cOption2")) TotalAwaiting.Wat1cOption2++;
                    if (EcohomesValues.Wat1cOption3 < BusObj.GetAvailableCredits("Wat1cOption3")) TotalAwaiting.Wat1cOption3++;
                    if (EcohomesValues.Wat1d < BusObj.GetAvailableCredits("Wat1d")) TotalAwaiting.Wat1d++;
                    if (EcohomesValues.Wat1e < BusObj.GetAvailableCredits("Wat1e")) TotalAwaiting.Wat1e++;
                    if (EcohomesValues.Wat1f < BusObj.GetAvailableCredits("Wat1f")) TotalAwaiting.Wat1f++;
                    if (EcohomesValues.Wat1g < BusObj.GetAvailableCredits("Wat1g")) TotalAwaiting.Wat1g++;
                    if (EcohomesValues.Wat1h < BusObj.GetAvailableCredits("Wat1h")) TotalAwaiting.Wat1h++;
                    if (EcohomesValues.Wat1i < BusObj.GetAvailableCredits("Wat1i")) TotalAwaiting.Wat1i++;
                    // Wat2 and Wat2a are counted apart from the Wat1 group. Only Wat2a gets a
                    // label and a box.
                    if (EcohomesValues.Wat2 < BusObj.GetAvailableCredits("Wat2")) TotalAwaiting.Wat2++;
                    if (EcohomesValues.Wat2a < BusObj.GetAvailableCredits("Wat2a")) TotalAwaiting.Wat2a++;
                    if (EcohomesValues.WatTotal < BusObj.GetAvailableCredits("WatTotal")) TotalAwaiting.WatTotal++;

                    // hea
                    if (EcohomesValues.Hea1 < BusObj.GetAvailableCredits("Hea1")) TotalAwaiting.Hea1++;
                    // Of the Hea counts, Hea1a, Hea2a, Hea3a and the four Hea3a options are shown
                    // later. Hea1, Hea2, Hea3 and HeaTotal are only stored.
                    if (EcohomesValues.Hea1a < BusObj.GetAvailableCredits("Hea1a")) TotalAwaiting.Hea1a++;
                    if (EcohomesValues.Hea2 < BusObj.GetAvailableCredits("Hea2")) TotalAwaiting.Hea2++;
                    if (EcohomesValues.Hea2a < BusObj.GetAvailableCredits("Hea2a")) TotalAwaiting.Hea2a++;
                    if (EcohomesValues.Hea3 < BusObj.GetAvailableCredits("Hea3")) TotalAwaiting.Hea3++;
                    if (EcohomesValues.Hea3a < BusObj.GetAvailableCredits("Hea3a")) TotalAwaiting.Hea3a++;
                    if (EcohomesValues.Hea3aOption1 < BusObj.GetAvailableCredits("Hea3aOption1")) TotalAwaiting.Hea3aOption1++;
                    if (EcohomesValues.Hea3aOption2 < BusObj.GetAvailableCredits("Hea3aOption2")) TotalAwaiting.Hea3aOption2++;
                    if (EcohomesValues.Hea3aOption3 < BusObj.GetAvailableCredits("Hea3aOption3")) TotalAwaiting.Hea3aOption3++;
                    if (EcohomesValues.Hea3aOption4 < BusObj.GetAvailableCredits("Hea3aOption4")) TotalAwaiting.Hea3aOption4++;
                    if (EcohomesValues.HeaTotal < BusObj.GetAvailableCredits("HeaTotal")) TotalAwaiting.HeaTotal++;

                    // was
                    if (EcohomesValues.Was1 < BusObj.GetAvailableCredits("Was1")) TotalAwaiting.Was1++;
                    if (EcohomesValues.Was1a < BusObj.GetAvailableCredits("Was1a")) TotalAwaiting.Was1a++;
                    if (EcohomesValues.Was1b < BusObj.GetAvailableCredits("Was1b")) TotalAwaiting.Was1b++;
                    if (EcohomesValues.Was1c < BusObj.GetAvailableCredits("Was1c")) TotalAwaiting.Was1c++;
                    if (EcohomesValues.Was1d < BusObj.GetAvailableCredits("Was1d")) TotalAwaiting.Was1d++;
                    // Was2 is tested apart from Was2a and its two options. The Was2 parent count
                    // has no label.
                    if (EcohomesValues.Was2 < BusObj.GetAvailableCredits("Was2")) TotalAwaiting.Was2++;
                    if (EcohomesValues.Was2a < BusObj.GetAvailableCredits("Was2a")) TotalAwaiting.Was2a++;
                    if (EcohomesValues.Was2aOption1 < BusObj.GetAvailableCredits("Was2aOption1")) TotalAwaiting.Was2aOption1++;
                    if (EcohomesValues.Was2aOption2 < BusObj.GetAvailableCredits("Was2aOption2")) TotalAwaiting.Was2aOption2++;
                    if (EcohomesValues.Was3 < BusObj.GetAvailableCredits("Was3")) TotalAwaiting.Was3++;
                    if (EcohomesValues.Was3a < BusObj.GetAvailableCredits("Was3a")) TotalAwaiting.Was3a++;
                    if (EcohomesValues.WasTotal < BusObj.GetAvailableCredits("WasTotal")) TotalAwaiting.WasTotal++;

                    // overall
                    if (EcohomesValues.Total < BusObj.GetAvailableCredits("Total")) TotalAwaiting.Total++;

                }

                // update the form
                AverageSapRating.Text = ConvertAdapter.ToString(CurrentEcohomesAssessments.Rows.Count > 0 ? (int)(dblTotSapRating / CurrentEcohomesAssessments.Rows.Count) : 0);
                // Urban is every assessment that is not rural, so the rural and urban counts
                // always add up to the total.
                TotalRuralAssessments.Text = intTotalRural.ToString();
                // Urban is the row count minus the rural count. With 10 rows of which 3 are rural,
                // the labels show 3 rural and 7 urban.
                TotalUrbanAssessments.Text = ConvertAdapter.ToString(CurrentEcohomesAssessments.Rows.Count - intTotalRural);

                // Only sub-credits and options get labels here. Parent credits and section totals
                // are counted but not shown.
                Man1aPr.Text = TotalAwaiting.Man1a.ToString();
                // Each label's name is the counter's name followed by "Pr". A new credit that
                // should be shown needs a label, a reset line, a counting line in the loop and a
                // line here.
                Man1bPr.Text = TotalAwaiting.Man1b.ToString();
                Man1bOption1Pr.Text = TotalAwaiting.Man1bOption1.ToString();
                Man1bOption2Pr.Text = TotalAwaiting.Man1bOption2.ToString();
                // Man2 and Man3 show only their lettered sub-credits. The parent Man2 and Man3
                // counts stay in TotalAwaiting without a label.
                Man2aPr.Text = TotalAwaiting.Man2a.ToString();
                Man2bPr.Text = TotalAwaiting.Man2b.ToString();
                Man3aPr.Text = TotalAwaiting.Man3a.ToString();
                Man3bPr.Text = TotalAwaiting.Man3b.ToString();
                Man4aPr.Text = TotalAwaiting.Man4a.ToString();
                Man4aOption1aPr.Text = TotalAwaiting.Man4aOption1a.ToString();
                Man4aOption1bPr.Text = TotalAwaiting.Man4aOption1b.ToString();
                Man4aOption2Pr.Text = TotalAwaiting.Man4aOption2.ToString();

                // No Ene4 label is written in this list, so the Ene4 awaiting counts appear only
                // in the data passed to the reports.
                Ene1aPr.Text = TotalAwaiting.Ene1a.ToString();
                Ene1aOption1Pr.Text = TotalAwaiting.Ene1aOption1.ToString();
                Ene1aOption2Pr.Text = TotalAwaiting.Ene1aOption2.ToString();
                Ene1bPr.Text = TotalAwaiting.Ene1b.ToString();
                Ene1bOption1Pr.Text = TotalAwaiting.Ene1bOption1.ToString();
                Ene1bOption2Pr.Text = TotalAwaiting.Ene1bOption2.ToString();
                Ene1bOption3Pr.Text = TotalAwaiting.Ene1bOption3.ToString();
                Ene1cPr.Text = TotalAwaiting.Ene1c.ToString();
                Ene1dPr.Text = TotalAwaiting.Ene1d.ToString();
                Ene1ePr.Text = TotalAwaiting.Ene1e.ToString();
                Ene1eOption1Pr.Text = TotalAwaiting.Ene1eOption1.ToString();
                Ene1eOption2Pr.Text = TotalAwaiting.Ene1eOption2.ToString();
                Ene1eOption3Pr.Text = TotalAwaiting.Ene1eOption3.ToString();
                Ene1fPr.Text = TotalAwaiting.Ene1f.ToString();
                // Ene2 has four sub-credits, a to d, and each gets a label. Ene2 itself does not.
                Ene2aPr.Text = TotalAwaiting.Ene2a.ToString();
                Ene2bPr.Text = TotalAwaiting.Ene2b.ToString();
                Ene2cPr.Text = TotalAwaiting.Ene2c.ToString();
                Ene2dPr.Text = TotalAwaiting.Ene2d.ToString();
                Ene3aPr.Text = TotalAwaiting.Ene3a.ToString();
                Ene3aOption1Pr.Text = TotalAwaiting.Ene3aOption1.ToString();
                Ene3aOption2Pr.Text = TotalAwaiting.Ene3aOption2.ToString();
                Ene3bPr.Text = TotalAwaiting.Ene3b.ToString();
                Ene5aPr.Text = TotalAwaiting.Ene5a.ToString();
                Ene6aPr.Text = TotalAwaiting.Ene6a.ToString();
                Ene6bPr.Text = TotalAwaiting.Ene6b.ToString();

                // These are the counts filtered by location, so the rural option labels include
                // only rural homes and the urban option labels only urban homes.
                Tra1UrbanOption1Pr.Text = TotalAwaiting.Tra1UrbanOption1.ToString();
                Tra1UrbanOption2Pr.Text = TotalAwaiting.Tra1UrbanOption2.ToString();
                Tra1RuralOption1Pr.Text = TotalAwaiting.Tra1RuralOption1.ToString();
                Tra1RuralOption2Pr.Text = TotalAwaiting.Tra1RuralOption2.ToString();
                Tra1RuralOption3Pr.Text = TotalAwaiting.Tra1RuralOption3.ToString();
                Tra1RuralOption4Pr.Text = TotalAwaiting.Tra1RuralOption4.ToString();

                // Pol1a is shown with both of its options. PolTotal is not shown.
                Pol1aPr.Text = TotalAwaiting.Pol1a.ToString();
                Pol1aOption1Pr.Text = TotalAwaiting.Pol1aOption1.ToString();
                Pol1aOption2Pr.Text = TotalAwaiting.Pol1aOption2.ToString();

                Wat1aPr.Text = TotalAwaiting.Wat1a.ToString();
                Wat1bPr.Text = TotalAwaiting.Wat1b.ToString();
                Wat1cPr.Text = TotalAwaiting.Wat1c.ToString();
                Wat1cOption1Pr.Text = TotalAwaiting.Wat1cOption1.ToString();
                Wat1cOption2Pr.Text = TotalAwaiting.Wat1cOption2.ToString();
                Wat1cOption3Pr.Text = TotalAwaiting.Wat1cOption3.ToString();
                Wat1dPr.Text = TotalAwaiting.Wat1d.ToString();
                Wat1ePr.Text = TotalAwaiting.Wat1e.ToString();
                Wat1fPr.Text = TotalAwaiting.Wat1f.ToString();
                Wat1gPr.Text = TotalAwaiting.Wat1g.ToString();
                Wat1hPr.Text = TotalAwaiting.Wat1h.ToString();
                Wat1iPr.Text = TotalAwaiting.Wat1i.ToString();
                Wat2aPr.Text = TotalAwaiting.Wat2a.ToString();

                Hea1aPr.Text = TotalAwaiting.Hea1a.ToString();
                Hea2aPr.Text = TotalAwaiting.Hea2a.ToString();
                Hea3aPr.Text = TotalAwaiting.Hea3a.ToString();
                Hea3aOption1Pr.Text = TotalAwaiting.Hea3aOption1.ToString();
                Hea3aOption2Pr.Text = TotalAwaiting.Hea3aOption2.ToString();
                Hea3aOption3Pr.Text = TotalAwaiting.Hea3aOption3.ToString();
                Hea3aOption4Pr.Text = TotalAwaiting.Hea3aOption4.ToString();

                // The Was labels cover the lettered sub-credits and the options of Was2a, ending
                // with Was3a.
                Was1aPr.Text = TotalAwaiting.Was1a.ToString();
                Was1bPr.Text = TotalAwaiting.Was1b.ToString();
                Was1cPr.Text = TotalAwaiting.Was1c.ToString();
                Was1dPr.Text = TotalAwaiting.Was1d.ToString();
                Was2aPr.Text = TotalAwaiting.Was2a.ToString();
                Was2aOption1Pr.Text = TotalAwaiting.Was2aOption1.ToString();
                Was2aOption2Pr.Text = TotalAwaiting.Was2aOption2.ToString();
                Was3aPr.Text = TotalAwaiting.Was3a.ToString();

                // check compilance checkboxes
                Man1aCompliant.Enabled = (TotalAwaiting.Man1a > 0);
                // A compliance box is enabled only when at least one home is awaiting that credit.
                // With a count of zero there is nothing to make compliant.
                Man1bCompliant.Enabled = (TotalAwaiting.Man1b > 0);
                // Options are enabled by their own counts, not by their sub-credit's count.
                // Man1bOption1 can be usable while Man1b is disabled, or the other way round.
                Man1bOption1Compliant.Enabled = (TotalAwaiting.Man1bOption1 > 0);
                Man1bOption2Compliant.Enabled = (TotalAwaiting.Man1bOption2 > 0);
                Man2aCompliant.Enabled = (TotalAwaiting.Man2a > 0);
                Man2bCompliant.Enabled = (TotalAwaiting.Man2b > 0);
                Man3aCompliant.Enabled = (TotalAwaiting.Man3a > 0);
                Man3bCompliant.Enabled = (TotalAwaiting.Man3b > 0);
                Man4aCompliant.Enabled = (TotalAwaiting.Man4a > 0);
                Man4aOption1aCompliant.Enabled = (TotalAwaiting.Man4aOption1a > 0);
                Man4aOption1bCompliant.Enabled = (TotalAwaiting.Man4aOption1b > 0);
                Man4aOption2Compliant.Enabled = (TotalAwaiting.Man4aOption2 > 0);
                // The Ene boxes match the Ene labels above, with one box for each labelled
                // counter.
                Ene1aCompliant.Enabled = (TotalAwaiting.Ene1a > 0);
                Ene1aOption1Compliant.Enabled = (TotalAwaiting.Ene1aOption1 > 0);
                Ene1aOption2Compliant.Enabled = (TotalAwaiting.Ene1aOption2 > 0);
                Ene1bCompliant.Enabled = (TotalAwaiting.Ene1b > 0);
                Ene1bOption1Compliant.Enabled = (TotalAwaiting.Ene1bOption1 > 0);
                Ene1bOption2Compliant.Enabled = (TotalAwaiting.Ene1bOption2 > 0);
                Ene1bOption3Compliant.Enabled = (TotalAwaiting.Ene1bOption3 > 0);
                Ene1cCompliant.Enabled = (TotalAwaiting.Ene1c > 0);
                Ene1dCompliant.Enabled = (TotalAwaiting.Ene1d > 0);
                Ene1eCompliant.Enabled = (TotalAwaiting.Ene1e > 0);
                Ene1eOption1Compliant.Enabled = (TotalAwaiting.Ene1eOption1 > 0);
                Ene1eOption2Compliant.Enabled = (TotalAwaiting.Ene1eOption2 > 0);
                Ene1eOption3Compliant.Enabled = (TotalAwaiting.Ene1eOption3 > 0);
                Ene1fCompliant.Enabled = (TotalAwaiting.Ene1f > 0);
                Ene2aCompliant.Enabled = (TotalAwaiting.Ene2a > 0);
                Ene2bCompliant.Enabled = (TotalAwaiting.Ene2b > 0);
                Ene2cCompliant.Enabled = (TotalAwaiting.Ene2c > 0);
                Ene2dCompliant.Enabled = (TotalAwaiting.Ene2d > 0);
                Ene3aCompliant.Enabled = (TotalAwaiting.Ene3a > 0);
                Ene3aOption1Compliant.Enabled = (TotalAwaiting.Ene3aOption1 > 0);
                Ene3aOption2Compliant.Enabled = (TotalAwaiting.Ene3aOption2 > 0);
                Ene3bCompliant.Enabled = (TotalAwaiting.Ene3b > 0);
                Ene5aCompliant.Enabled = (TotalAwaiting.Ene5a > 0);
                Ene6aCompliant.Enabled = (TotalAwaiting.Ene6a > 0);
                Ene6bCompliant.Enabled = (TotalAwaiting.Ene6b > 0);
                // The Tra1 option boxes use the counts filtered by location. With no urban homes,
                // for example, both urban option boxes stay disabled.
                Tra1UrbanOption1Compliant.Enabled = (TotalAwaiting.Tra1UrbanOption1 > 0);
                Tra1UrbanOption2Compliant.Enabled = (TotalAwaiting.Tra1UrbanOption2 > 0);
                Tra1RuralOption1Compliant.Enabled = (TotalAwaiting.Tra1RuralOption1 > 0);
                Tra1RuralOption2Compliant.Enabled = (TotalAwaiting.Tra1RuralOption2 > 0);
                Tra1RuralOption3Compliant.Enabled = (TotalAwaiting.Tra1RuralOption3 > 0);
                Tra1RuralOption4Compliant.Enabled = (TotalAwaiting.Tra1RuralOption4 > 0);
                // Pol1a and each of its options are enabled independently of one another.
                Pol1aCompliant.Enabled = (TotalAwaiting.Pol1a > 0);
                Pol1aOption1Compliant.Enabled = (TotalAwaiting.Pol1aOption1 > 0);
                Pol1aOption2Compliant.Enabled = (TotalAwaiting.Pol1aOption2 > 0);
                Wat1aCompliant.Enabled = (TotalAwaiting.Wat1a > 0);
                Wat1bCompliant.Enabled = (TotalAwaiting.Wat1b > 0);
                Wat1cCompliant.Enabled = (TotalAwaiting.Wat1c > 0);
                Wat1cOption1Compliant.Enabled = (TotalAwaiting.Wat1cOption1 > 0);
                Wat1cOption2Compliant.Enabled = (TotalAwaiting.Wat1cOption2 > 0);
                Wat1cOption3Compliant.Enabled = (TotalAwaiting.Wat1cOption3 > 0);
                Wat1dCompliant.Enabled = (TotalAwaiting.Wat1d > 0);
                Wat1eCompliant.Enabled = (TotalAwaiting.Wat1e > 0);
                Wat1fCompliant.Enabled = (TotalAwaiting.Wat1f > 0);
                Wat1gCompliant.Enabled = (TotalAwaiting.Wat1g > 0);
                Wat1hCompliant.Enabled = (TotalAwaiting.Wat1h > 0);
                Wat1iCompliant.Enabled = (TotalAwaiting.Wat1i > 0);
                Wat2aCompliant.Enabled = (TotalAwaiting.Wat2a > 0);
                // The Hea boxes match the Hea labels: the three lettered sub-credits and the four
                // Hea3a options.
                Hea1aCompliant.Enabled = (TotalAwaiting.Hea1a > 0);
                Hea2aCompliant.Enabled = (TotalAwaiting.Hea2a > 0);
                Hea3aCompliant.Enabled = (TotalAwaiting.Hea3a > 0);
                Hea3aOption1Compliant.Enabled = (TotalAwaiting.Hea3aOption1 > 0);
                Hea3aOption2Compliant.Enabled = (TotalAwaiting.Hea3aOption2 > 0);
                Hea3aOption3Compliant.Enabled = (TotalAwaiting.Hea3aOption3 > 0);
                Hea3aOption4Compliant.Enabled = (TotalAwaiting.Hea3aOption4 > 0);
                Was1aCompliant.Enabled = (TotalAwaiting.Was1a > 0);
                Was1bCompliant.Enabled = (TotalAwaiting.Was1b > 0);
                Was1cCompliant.Enabled = (TotalAwaiting.Was1c > 0);
                Was1dCompliant.Enabled = (TotalAwaiting.Was1d > 0);
                // Was2a and its two options each have a box. A row below the maximum on all three
                // makes all three boxes usable.
                Was2aCompliant.Enabled = (TotalAwaiting.Was2a > 0);
                Was2aOption1Compliant.Enabled = (TotalAwaiting.Was2aOption1 > 0);
                Was2aOption2Compliant.Enabled = (TotalAwaiting.Was2aOption2 > 0);
                // A disabled box can still be ticked by RefreshFromOverallAssessment below,
                // because setting Checked in code does not depend on Enabled.
                Was3aCompliant.Enabled = (TotalAwaiting.Was3a > 0);

                // StopEvents stays set while controls are refreshed so their change handlers do
                // not recalculate the what-if figures partway through the load.
                StopEvents = true;
                // Reads OverallEcohomesAssessment and CurrentGroupScore, both set earlier in this
                // try, then writes the per-criterion score labels and sets the compliance ticks.
                // At load, the ticks reflect the current scores, since the what-if table has not
                // been changed yet.
                RefreshFromOverallAssessment();
                // Reached only when the refresh returns normally. If it throws, control goes to
                // the catch with the flag still set, and the catch closes the form.
                StopEvents = false;
            }
            catch (Exception ex)
            {
                // On any failure the form closes rather than showing partly loaded figures.
                Utilities.HandleException("Unable to load filtered Ecohomes assessments for analysis.", ex);
                // Close is called inside the try statement, so the finally still runs afterwards:
                // datab is disposed and the cursor reset after the close request.
                this.Close();
            }
            finally
            {
                // Disposed and the cursor restored on both success and failure.
                datab.Dispose();
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }
        #endregion

    }

}
