/*
 * Keeps the window and glazing controls of the modify form consistent with each other as the user
 * edits them, and copies ground-floor dimensions to upper floors on request.
 * WindowAreaMain_Changed chooses between two modes. In per-window mode the twelve location lists
 * are refilled with the main property plus the extensions that have an age band. In whole-house
 * mode a glazed percentage is entered and those rows are set to not applicable. Either way it ends
 * by running DoubleGlazingPercentageMain_Changed. Several lists are labelled with a change-over
 * year picked from the region text, and the event handlers simply route control changes into these
 * shared routines.
 */
#region Namespace Declaration Statements

using System;
using System.Data.SqlServerCe;
using System.Windows.Forms;
#endregion

namespace Lifespan
{
	public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
    {
		#region "Panel - Only accessable from this Class"

		/// <summary>
		/// Called from both the window-area and the multiple-glazing handlers, so either change
		/// re-derives the whole glazing section from the current state of both controls rather than
		/// from which one changed.
		/// </summary>
		private void WindowAreaMain_Changed()
		{
			// Per-window mode is used when the area is one of the two extreme choices or the
			// multiple box is ticked; any other area text with the box unticked takes the else
			// branch, which uses the whole-house percentage fields.
			if(WindowAreaMain.Text == "Much Less than Typical" || WindowAreaMain.Text == "Much Greater than Typical" || DoubleGlazingMultipleMain.Checked == true)
			{

				// The extreme areas force per-window entry, so the multiple box is locked off and
				// unticked; it is only offered when an area other than the two extremes is chosen.
				if(WindowAreaMain.Text == "Much Less than Typical" || WindowAreaMain.Text == "Much Greater than Typical")
				{
					// Percent of the building glazed
					// Extra Double Glazing MultipleMain
					lblDoubleGlazingMultipleMain.Enabled = false;
					DoubleGlazingMultipleMain.Enabled = false;
					DoubleGlazingMultipleMain.Checked = false;
				}
				else
				{
					// Reached only when the box is ticked with a non-extreme area, so the box
					// stays enabled to let the user untick it and return to percentage mode.
					lblDoubleGlazingMultipleMain.Enabled = true;
					DoubleGlazingMultipleMain.Enabled = true;
				}

				// Percent of the building glazed
				// Main Double Glazing MultipleMain
				SAP2005General.EnableTB(ref DoubleGlazingPercentageMain, false, ref lblDoubleGlazingPercentageMain);
				// Zeroing the percentage keeps the two modes exclusive: the per-window rows carry
				// the glazing, and "0" is the text DoubleGlazingPercentageMain_Changed, run at the
				// end of this method, tests to keep the type and date lists not applicable.
				DoubleGlazingPercentageMain.Text = "0";
				DoubleGlazingPercentageMain100.Enabled = false;
				lblDoubleGlazingTypeMain.Enabled = false;
				SAP2005General.MakeListNA(ref DoubleGlazingTypeMain);
				lblDoubleGlazingInstalledMain.Enabled = false;
				SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);


				// The twelve location lists are refilled below; SaveCBText before and
				// RestoreCBText after are the bracket this form uses around each list rebuild, so
				// keep every pair together if rows are added or removed.
				SAP2005General.SaveCBText(WindowLocation1);
				SAP2005General.SaveCBText(WindowLocation2);
				SAP2005General.SaveCBText(WindowLocation3);
				SAP2005General.SaveCBText(WindowLocation4);
				SAP2005General.SaveCBText(WindowLocation5);
				SAP2005General.SaveCBText(WindowLocation6);
				SAP2005General.SaveCBText(WindowLocation7);
				SAP2005General.SaveCBText(WindowLocation8);
				SAP2005General.SaveCBText(WindowLocation9);
				SAP2005General.SaveCBText(WindowLocation10);
				SAP2005General.SaveCBText(WindowLocation11);
				SAP2005General.SaveCBText(WindowLocation12);
				// Full Property
				if(AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text != "Not Applicable" && AgeBandExtension3.Text != "Not Applicable" && AgeBandExtension4.Text != "Not Applicable")
				{
					// Each row gets the same five choices; the array is written out per call, so a
					// change to the choices has to be made in all twelve lines of each branch.
					SAP2005General.FillListPA2(ref WindowLocation1, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation2, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation3, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation4, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation5, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation6, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation7, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation8, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation9, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation10, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation11, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
					SAP2005General.FillListPA2(ref WindowLocation12, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)", "Extension (4)"});
				}
				else if(AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text != "Not Applicable" && AgeBandExtension3.Text != "Not Applicable" && AgeBandExtension4.Text == "Not Applicable")
				{
					SAP2005General.FillListPA2(ref WindowLocation1, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation2, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation3, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation4, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation5, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation6, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation7, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation8, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation9, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation10, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation11, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
					SAP2005General.FillListPA2(ref WindowLocation12, new string[] {"Main Property", "Extension (1)", "Extension (2)", "Extension (3)"});
				}
				else if(AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text != "Not Applicable" && AgeBandExtension3.Text == "Not Applicable" && AgeBandExtension4.Text == "Not Applicable")
				{
					SAP2005General.FillListPA2(ref WindowLocation1, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation2, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation3, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation4, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation5, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation6, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation7, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation8, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation9, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation10, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation11, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
					SAP2005General.FillListPA2(ref WindowLocation12, new string[] {"Main Property", "Extension (1)", "Extension (2)"});
				}
				else if(AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text == "Not Applicable" && AgeBandExtension3.Text == "Not Applicable" && AgeBandExtension4.Text == "Not Applicable")
				{
					SAP2005General.FillListPA2(ref WindowLocation1, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation2, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation3, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation4, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation5, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation6, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation7, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation8, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation9, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation10, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation11, new string[] {"Main Property", "Extension (1)"});
					SAP2005General.FillListPA2(ref WindowLocation12, new string[] {"Main Property", "Extension (1)"});
				}
				else
				{
					// Reached when no extension has an age band, or when the set extensions do not
					// form an unbroken run from Extension (1).
					SAP2005General.FillListPA2(ref WindowLocation1, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation2, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation3, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation4, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation5, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation6, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation7, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation8, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation9, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation10, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation11, new string[] {"Main Property"});
					SAP2005General.FillListPA2(ref WindowLocation12, new string[] {"Main Property"});
				}
				SAP2005General.RestoreCBText(ref WindowLocation1);
				SAP2005General.RestoreCBText(ref WindowLocation2);
				SAP2005General.RestoreCBText(ref WindowLocation3);
				SAP2005General.RestoreCBText(ref WindowLocation4);
				SAP2005General.RestoreCBText(ref WindowLocation5);
				SAP2005General.RestoreCBText(ref WindowLocation6);
				SAP2005General.RestoreCBText(ref WindowLocation7);
				SAP2005General.RestoreCBText(ref WindowLocation8);
				SAP2005General.RestoreCBText(ref WindowLocation9);
				SAP2005General.RestoreCBText(ref WindowLocation10);
				SAP2005General.RestoreCBText(ref WindowLocation11);
				SAP2005General.RestoreCBText(ref WindowLocation12);
			}
			else
			{
				// Window Area Unknown Area - Then no double glazing
				if(WindowAreaMain.Text == string.Empty)
				{
					// Extra Double Glazing MultipleMain
					lblDoubleGlazingMultipleMain.Enabled = false;
					DoubleGlazingMultipleMain.Enabled = false;
					DoubleGlazingMultipleMain.Checked = false;

					// With no area chosen the percentage fields are locked and zeroed just as in
					// per-window mode, so neither mode accepts glazing until an area is picked.
					SAP2005General.EnableTB(ref DoubleGlazingPercentageMain, false, ref lblDoubleGlazingPercentageMain);
					DoubleGlazingPercentageMain.Text = "0";
					DoubleGlazingPercentageMain100.Enabled = false;
					lblDoubleGlazingTypeMain.Enabled = false;
					SAP2005General.MakeListNA(ref DoubleGlazingTypeMain);
					lblDoubleGlazingInstalledMain.Enabled = false;
					SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
				}
				else
				{
					// A non-empty, non-extreme area with the box unticked lands here, enabling
					// both the multiple box and the percentage entry so the user can choose either
					// mode.
					lblDoubleGlazingMultipleMain.Enabled = true;
					DoubleGlazingMultipleMain.Enabled = true;

					// Percent of the building glazed
					SAP2005General.EnableTB(ref DoubleGlazingPercentageMain, true, ref lblDoubleGlazingPercentageMain);
					DoubleGlazingPercentageMain100.Enabled = true;
					lblDoubleGlazingTypeMain.Enabled = true;
					// The type list is rebuilt with its three fixed choices, bracketed by the save
					// and restore calls like the location lists above.
					SAP2005General.SaveCBText(DoubleGlazingTypeMain);
					SAP2005General.FillListPA(ref DoubleGlazingTypeMain, new string[] {"Double", "Triple", "Secondary"});
					SAP2005General.RestoreCBText(ref DoubleGlazingTypeMain);
					lblDoubleGlazingInstalledMain.Enabled = true;
					SAP2005General.SaveCBText(DoubleGlazingInstalledMain);
					// This installed-date list uses a fixed 2002 label and a fourth Secondary
					// choice. When the percentage is "0" or another parseable value,
					// DoubleGlazingPercentageMain_Changed at the end of this method replaces it:
					// with the region year and three choices for Double, or with not applicable
					// otherwise. This four-item list therefore only lasts while the percentage is
					// empty or unparseable.
					SAP2005General.FillListPA(ref DoubleGlazingInstalledMain, new string[] {"A] Pre 2002", "B] 2002 or Later", "C] Unknown Date", "D] Secondary"});
					SAP2005General.RestoreCBText(ref DoubleGlazingInstalledMain);
				}
				
				// Window Types
				SAP2005General.MakeListNA(ref WindowLocation1);
				// Percentage mode and the per-window rows are exclusive, so all twelve location
				// lists, row 1 included, are set to not applicable here whether or not an area has
				// been chosen.
				SAP2005General.MakeListNA(ref WindowLocation2);
				SAP2005General.MakeListNA(ref WindowLocation3);
				SAP2005General.MakeListNA(ref WindowLocation4);
				SAP2005General.MakeListNA(ref WindowLocation5);
				SAP2005General.MakeListNA(ref WindowLocation6);
				SAP2005General.MakeListNA(ref WindowLocation7);
				SAP2005General.MakeListNA(ref WindowLocation8);
				SAP2005General.MakeListNA(ref WindowLocation9);
				SAP2005General.MakeListNA(ref WindowLocation10);
				SAP2005General.MakeListNA(ref WindowLocation11);
				SAP2005General.MakeListNA(ref WindowLocation12);
			}

			// Run on both branches so the type and installed-date lists match the percentage text
			// the branch left behind; in per-window mode and with no area that text is "0", so the
			// lists end as not applicable.
			DoubleGlazingPercentageMain_Changed();
		}

        /// <summary>
        /// Sets one window row from its location choice. A "Not Applicable" location disables the
        /// row and zeros its area; any other location offers six window types labelled with the
        /// region's change-over year. The four controls are passed in, so one routine serves all
        /// twelve rows.
        /// </summary>
        private void WindowLocation_Changed(ref System.Windows.Forms.ComboBox cbWindowLocation, ref System.Windows.Forms.ComboBox cbWindowType, ref System.Windows.Forms.TextBox tbWindowArea, ref System.Windows.Forms.CheckBox chRooflight)
		{
			string tempWindowType = null;
			// Window Type
			if(cbWindowLocation.Text == "Not Applicable")
			{
				SAP2005General.MakeListNA(ref cbWindowType);
				// The area is zeroed before it is disabled, so an unused row holds 0 rather than
				// its last entry.
				tbWindowArea.Text = "0";
				SAP2005General.EnableTB(ref tbWindowArea, false);
				chRooflight.Checked = false;
				chRooflight.Enabled = false;
			}
			else
			{
				// The same region-to-year mapping is repeated in
				// DoubleGlazingPercentageMain_Changed and
				// DoubleGlazingTypeMain_SelectedIndexChanged; a change to one must be made in all
				// three.
				string strBeginChangeOverYear = null;
				string strRegion = RegionTextBox.Text;
                // England and Wales map to 2002, Scotland to 2003 and Northern Ireland to 2006;
                // any other text, including empty, falls back to 2002.
                if (strRegion == "England and Wales")
                {
                    strBeginChangeOverYear = "2002";
                }
                else if (strRegion == "Scotland")
                {
                    strBeginChangeOverYear = "2003";
                }
                else if (strRegion == "Northern Ireland")
                {
                    strBeginChangeOverYear = "2006";
                }
                else
                {
                    strBeginChangeOverYear = "2002";
                }

				// Window Type (Need to take account of the difference between
				//                window types for England & NI compared to Scotland)
				tempWindowType = ChangeYear(cbWindowType.Text);
				// The current type is read through ChangeYear before the list is replaced, because
				// the refill discards the old items; the result is then applied with SetCBText.
				// Example for Scotland: the list reads "A] Double, Pre 2003", "B] Double, 2003 or
				// Later", then the four fixed choices.
				SAP2005General.FillListPA(ref cbWindowType, new string[] {"A] Double, Pre " + strBeginChangeOverYear, "B] Double, " + strBeginChangeOverYear + " or Later", "C] Double, Unknown Date", "D] Secondary", "E] Single", "F] Triple"});
				SAP2005General.SetCBText(ref cbWindowType, tempWindowType);

				// Window Area
				SAP2005General.EnableTB(ref tbWindowArea, true);
				// The rooflight box is only editable for rows with a location; it was cleared when
				// the row was set to not applicable and is not re-ticked here.
				chRooflight.Enabled = true;
			}
		}

		/// <summary>
		/// Derives the type and installed-date lists from the whole-house percentage text. Runs on
		/// each text edit, after the 100 button, and at the end of WindowAreaMain_Changed.
		/// </summary>
		private void DoubleGlazingPercentageMain_Changed()
		{
			string strTempDoubleGlazingInstalledMain = null;
			string strBeginChangeOverYear = null;
			string strRegion = null;

			// The zero test compares text, so "0" disables the lists but "0.0" or "00" goes
			// through the parse path and enables them.
			if(DoubleGlazingPercentageMain.Text == "0")
			{
				lblDoubleGlazingTypeMain.Enabled = false;
				SAP2005General.MakeListNA(ref DoubleGlazingTypeMain);
				lblDoubleGlazingInstalledMain.Enabled = false;
				SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
			}
			else
			{
				// Empty text matches neither branch, so the lists keep whatever state they had;
				// text that does not parse as a double, such as "-", returns below and changes
				// nothing either.
				if(DoubleGlazingPercentageMain.Text != string.Empty)
				{
					double dblPercentage;
					if(! double.TryParse(DoubleGlazingPercentageMain.Text, out dblPercentage))
					{
						return;
					}
					// Values above 100 are capped in the box itself; typing "150" rewrites the
					// text to "100", and the method then carries on with the lists as for any
					// other non-zero value.
					if(dblPercentage > 100)
					{
						DoubleGlazingPercentageMain.Text = "100";
					}

					lblDoubleGlazingTypeMain.Enabled = true;
					SAP2005General.SaveCBText(DoubleGlazingTypeMain);
					SAP2005General.FillListPA(ref DoubleGlazingTypeMain, new string[] {"Double", "Triple", "Secondary"});
					SAP2005General.RestoreCBText(ref DoubleGlazingTypeMain);
					// Only "Double" has an installed date; "Triple" and "Secondary" set the date
					// list to not applicable.
					if(DoubleGlazingTypeMain.Text == "Double")
					{
						strRegion = RegionTextBox.Text;
						if(strRegion == "England and Wales")
						{
								strBeginChangeOverYear = "2002";
						}
						else if(strRegion == "Scotland")
						{
								strBeginChangeOverYear = "2003";
						}
                        else if (strRegion == "Northern Ireland")
                        {
                            strBeginChangeOverYear = "2006";
                        }
                        else
                        {
                            strBeginChangeOverYear = "2002";
                        }

						// As with window types, the current date choice goes through ChangeYear
						// before the refill and is applied afterwards with SetCBText. Example:
						// Northern Ireland gives "A] Pre 2006", "B] 2006 or Later", "C] Unknown
						// Date".
						strTempDoubleGlazingInstalledMain = ChangeYear(DoubleGlazingInstalledMain.Text);
						lblDoubleGlazingInstalledMain.Enabled = true;
						SAP2005General.FillListPA(ref DoubleGlazingInstalledMain, new string[] {"A] Pre " + strBeginChangeOverYear, "B] " + strBeginChangeOverYear + " or Later", "C] Unknown Date"});
						SAP2005General.SetCBText(ref DoubleGlazingInstalledMain, strTempDoubleGlazingInstalledMain);
					}
					else
					{
						lblDoubleGlazingInstalledMain.Enabled = false;
						SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
					}
				}
			}
		}

		#endregion

		#region Event Handler for main

		/// <summary>
		/// This and the multiple-box handler both re-run the whole area routine, so the glazing
		/// section reflects both controls together.
		/// </summary>
		private void WindowAreaMain_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			WindowAreaMain_Changed();
		}

		private void DoubleGlazingMultipleMain_CheckedChanged(System.Object sender, System.EventArgs e)
		{
			WindowAreaMain_Changed();
		}

		private void DoubleGlazingPercentageMain_TextChanged(System.Object sender, System.EventArgs e)
		{
			DoubleGlazingPercentageMain_Changed();
		}

		/// <summary>
		/// Sets the percentage to 100 and also calls the routine directly, so the lists are
		/// refreshed even when the text was already "100".
		/// </summary>
		private void DoubleGlazingPercentageMain100_Click(System.Object sender, System.EventArgs e)
		{
			DoubleGlazingPercentageMain.Text = "100";
			DoubleGlazingPercentageMain_Changed();
		}

		/// <summary>
		/// Refreshes only the installed-date list when the type changes. It uses the same region
		/// years and ChangeYear step as DoubleGlazingPercentageMain_Changed but does not look at
		/// the percentage. Example: Scotland with "Double" gives "A] Pre 2003" and "B] 2003 or
		/// Later".
		/// </summary>
		private void DoubleGlazingTypeMain_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			string strTempDoubleGlazingInstalledMain = null;
			string strBeginChangeOverYear = null;
			string strRegion = null;

			if(DoubleGlazingTypeMain.Text == "Double")
			{
				if(DoubleGlazingTypeMain.Text == "Double")
				{
					strRegion = RegionTextBox.Text;
					if(strRegion == "England and Wales")
					{
							strBeginChangeOverYear = "2002";
					}
					else if(strRegion == "Scotland")
					{
							strBeginChangeOverYear = "2003";
					}
                    else if (strRegion == "Northern Ireland")
                    {
                        strBeginChangeOverYear = "2006";
                    }
                    else
                    {
                        strBeginChangeOverYear = "2002";
                    }

					strTempDoubleGlazingInstalledMain = ChangeYear(DoubleGlazingInstalledMain.Text);
					lblDoubleGlazingInstalledMain.Enabled = true;
					SAP2005General.FillListPA(ref DoubleGlazingInstalledMain, new string[] {"A] Pre " + strBeginChangeOverYear, "B] " + strBeginChangeOverYear + " or Later", "C] Unknown Date"});
					SAP2005General.SetCBText(ref DoubleGlazingInstalledMain, strTempDoubleGlazingInstalledMain);
				}
				else
				{
					lblDoubleGlazingInstalledMain.Enabled = false;
					SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
				}
			}
			else
			{
				// Any other type text, including empty, sets the date list to not applicable.
				lblDoubleGlazingInstalledMain.Enabled = false;
				SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
			}
		}

		#endregion


		#region Event Handler for Windows

		// Windows
		private void WindowLocation1_SelectedIndexChanged(System.Object sender, System.EventArgs e)
		{
			// Each row handler passes its own location, type, area and rooflight controls to
			// WindowLocation_Changed; the numbers must match across all four, or one row's
			// location would drive another row's controls.
			WindowLocation_Changed(ref WindowLocation1, ref WindowType1, ref WindowArea1, ref Rooflight1);
		}

        private void WindowLocation2_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation2, ref WindowType2, ref WindowArea2, ref Rooflight2);
        }

        private void WindowLocation3_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation3, ref WindowType3, ref WindowArea3, ref Rooflight3);
        }

        private void WindowLocation4_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation4, ref WindowType4, ref WindowArea4, ref Rooflight4);
        }

        private void WindowLocation5_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation5, ref WindowType5, ref WindowArea5, ref Rooflight5);
        }

        private void WindowLocation6_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation6, ref WindowType6, ref WindowArea6, ref Rooflight6);
        }

        private void WindowLocation7_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation7, ref WindowType7, ref WindowArea7, ref Rooflight7);
        }

        private void WindowLocation8_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation8, ref WindowType8, ref WindowArea8, ref Rooflight8);
        }

        private void WindowLocation9_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation9, ref WindowType9, ref WindowArea9, ref Rooflight9);
        }

        private void WindowLocation10_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation10, ref WindowType10, ref WindowArea10, ref Rooflight10);
        }

        private void WindowLocation11_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            WindowLocation_Changed(ref WindowLocation11, ref WindowType11, ref WindowArea11, ref Rooflight11);
        }

        private void WindowLocation12_SelectedIndexChanged(System.Object sender, System.EventArgs e)
        {
            // Row 12 is the last row; adding a row means a new handler here plus an entry in every
            // SaveCBText, FillListPA2, RestoreCBText and MakeListNA block of
            // WindowAreaMain_Changed.
            WindowLocation_Changed(ref WindowLocation12, ref WindowType12, ref WindowArea12, ref Rooflight12);
        }

		#endregion

		#region Click Events for Ground Floors sub-sub page

		// In each of these copy the ground floor into the upper floors

		private void CopyGroundFloor_Click(System.Object sender, System.EventArgs e)
		{
			// Holds the storey count; it stays 0 when the box is empty, which copies nothing.
			int intTemp = 0;
			// All three ground-floor values must pass IsValidNumber before anything is copied, so
			// one bad value leaves every upper floor untouched.
			if(SAP2005General.IsValidNumber(GroundFloorArea.Text) && SAP2005General.IsValidNumber(GroundFloorHeight.Text) && SAP2005General.IsValidNumber(GroundFloorPerimeter.Text))
			{
				if(NoOfStoreys.Text == string.Empty)
				{
					intTemp = 0;
				}
				else if(! int.TryParse(NoOfStoreys.Text, out intTemp))
				{
					// A storey count that is not an integer, such as "2.5", stops the copy before
					// any floor is written.
					NoOfStoreys.Focus();
					SAP2005General.StopMessage("Invalid No of Floors");
					return;
				}

				// The cascading tests copy to floors 1 to n-1 for a count of n. Example: 3 storeys
				// fill the first and second floors and leave the third to seventh as they were;
				// any count of 8 or more fills all seven, and 1 or less copies nothing.
				if(intTemp >= 2)
				{
					FirstFloorArea.Text = GroundFloorArea.Text;
					FirstFloorHeight.Text = GroundFloorHeight.Text;
					FirstFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 3)
				{
					SecondFloorArea.Text = GroundFloorArea.Text;
					SecondFloorHeight.Text = GroundFloorHeight.Text;
					SecondFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 4)
				{
					ThirdFloorArea.Text = GroundFloorArea.Text;
					ThirdFloorHeight.Text = GroundFloorHeight.Text;
					ThirdFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 5)
				{
					FourthFloorArea.Text = GroundFloorArea.Text;
					FourthFloorHeight.Text = GroundFloorHeight.Text;
					FourthFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 6)
				{
					FifthFloorArea.Text = GroundFloorArea.Text;
					FifthFloorHeight.Text = GroundFloorHeight.Text;
					FifthFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 7)
				{
					SixthFloorArea.Text = GroundFloorArea.Text;
					SixthFloorHeight.Text = GroundFloorHeight.Text;
					SixthFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
				if(intTemp >= 8)
				{
					SeventhFloorArea.Text = GroundFloorArea.Text;
					SeventhFloorHeight.Text = GroundFloorHeight.Text;
					SeventhFloorPerimeter.Text = GroundFloorPerimeter.Text;
				}
			}
			else
			{
				// Only the first failing field is reported, checked in the order area, height,
				// perimeter, with focus moved to it.
				if(! SAP2005General.IsValidNumber(GroundFloorArea.Text))
				{
					GroundFloorArea.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Area");
				}
				else if(! SAP2005General.IsValidNumber(GroundFloorHeight.Text))
				{
					GroundFloorHeight.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Height");
				}
				else if(! SAP2005General.IsValidNumber(GroundFloorPerimeter.Text))
				{
					GroundFloorPerimeter.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Perimeter");
				}
			}
		}

		/// <summary>
		/// Performs the same copy as CopyGroundFloor_Click on the extension's ground-floor fields,
		/// using the extension's own storey count; keep the two routines in step when changing
		/// either.
		/// </summary>
		private void CopyGroundFloorExtension_Click(System.Object sender, System.EventArgs e)
		{
			int intTemp = 0;
			if(SAP2005General.IsValidNumber(GroundFloorAreaExtension.Text) && SAP2005General.IsValidNumber(GroundFloorHeightExtension.Text) && SAP2005General.IsValidNumber(GroundFloorPerimeterExtension.Text))
			{
				if(NoOfStoreysExtension.Text == string.Empty)
				{
					intTemp = 0;
				}
				else if(! int.TryParse(NoOfStoreysExtension.Text, out intTemp))
				{
					NoOfStoreysExtension.Focus();
					SAP2005General.StopMessage("Invalid No of Floors");
					return;
				}

				// Example: 4 storeys fill the first to third extension floors; counts of 8 or more
				// fill up to the seventh.
				if(intTemp >= 2)
				{
					FirstFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					FirstFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					FirstFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 3)
				{
					SecondFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					SecondFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					SecondFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 4)
				{
					ThirdFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					ThirdFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					ThirdFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 5)
				{
					FourthFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					FourthFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					FourthFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 6)
				{
					FifthFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					FifthFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					FifthFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 7)
				{
					SixthFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					SixthFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					SixthFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
				if(intTemp >= 8)
				{
					SeventhFloorAreaExtension.Text = GroundFloorAreaExtension.Text;
					SeventhFloorHeightExtension.Text = GroundFloorHeightExtension.Text;
					SeventhFloorPerimeterExtension.Text = GroundFloorPerimeterExtension.Text;
				}
			}
			else
			{
				// As for the main building, only the first invalid field is reported, in area,
				// height, perimeter order.
				if(! SAP2005General.IsValidNumber(GroundFloorAreaExtension.Text))
				{
					GroundFloorAreaExtension.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Area");
				}
				else if(! SAP2005General.IsValidNumber(GroundFloorHeightExtension.Text))
				{
					GroundFloorHeightExtension.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Height");
				}
				else if(! SAP2005General.IsValidNumber(GroundFloorPerimeterExtension.Text))
				{
					GroundFloorPerimeterExtension.Focus();
					SAP2005General.StopMessage("Invalid Ground Floor Perimeter");
				}
			}
		}

		#endregion
	}
}
