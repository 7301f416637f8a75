/*
 * Handles the load and change events that keep the survey edit form's dependent controls
 * consistent. On load it checks for the boiler database, offers to download it and closes the form
 * if the user declines or the download dialog does not return OK. The window, glazing, insulation
 * and conservatory handlers enable, fill or reset follow-on lists based on the current choice.
 * When the region changes, the transaction type and all six age band lists are refilled with that
 * region's labels. Each previous selection is mapped to the matching region label by letter, and
 * ChangeScotland runs last so the Scotland checkboxes see the refilled transaction type.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
	public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
	{
		/// <summary>
		/// On load, verifies that the boiler database exists before anything else runs. If it is
		/// missing, the user can run the update dialog or decline, which closes the form. Any
		/// exception is reported under one message and also closes the form.
		/// </summary>
		private void FormRdSAP2005_Modify_Load(object sender, System.EventArgs e)
		{
			// Created outside the try block; it is only used for the existence check below.
			SQLServer oSQLServer = Core.Utilities.CreateSqlServer();

			try
			{
				this.Cursor = Cursors.WaitCursor;

				if (Core.Utilities.DoesBoilerDatabaseExist(oSQLServer) == false)
				{
					// A Yes answer starts the download. Any other answer closes the form.
					if (DialogResult.Yes == MessageBox.Show("You must download a copy of the RdSAP2005 boiler database, before you can use this screen.\r\n\r\nWould you like to do this now?", "Blank boiler database", MessageBoxButtons.YesNo, MessageBoxIcon.Warning))
					{
						PropertyAssetsProgressBar updater = new PropertyAssetsProgressBar();
						// The progress form must be told which operation to run before ShowDialog;
						// only an OK result keeps this form open.
						updater.LoadFormData(PropertyAssetsProgressBar.OperationType.UpdateBoilerDatabase);
						if (updater.ShowDialog() != DialogResult.OK)
						{
							Close();
						}
					}
					else
					{
						Close();
					}
				}

				// Sits inside the try, so an exception thrown here is reported under the same
				// message and closes the form.
				RefreshSecondaryHeating();
			}
			catch (Exception ex)
			{
				Core.Utilities.HandleException("Unable obtain boiler database version", ex);
				Close();
			}
			finally
			{
				// Runs on both the success and the exception path, so the wait cursor never stays
				// on.
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// The multiple-glazing checkbox uses the same rule as the window-area list, so both are
		/// funnelled through WindowAreaChanged with the main-property controls.
		/// </summary>
		private void DoubleGlazingMultipleMain_CheckStateChanged(object sender, System.EventArgs e)
		{
			WindowAreaChanged(WindowAreaMain, DoubleGlazingTypeMain, DoubleGlazingMultipleMain, DoubleGlazingPercentageMain, DoubleGlazingInstalledMain);
		}

		/// <summary>
		/// Switches between the single glazing summary and the per-window detail panel. Detail mode
		/// applies when the area is one of the two "Much ..." values or the multiple checkbox is
		/// ticked. In that mode the summary percentage is forced to "0" and locked, and the type
		/// and installed lists go through MakeListNA. All twelve location lists are then rebuilt
		/// from the extensions that have an age band. In either mode every row is then passed to
		/// WindowLocationChanged so its type, area and rooflight controls follow its location.
		/// </summary>
		private void WindowAreaChanged(ComboBox cbWindowArea, ComboBox cbDoubleGlazingType, CheckBox cbDoubleGlazingMultiple, ComboBox cbDoubleGlazingPercentage, ComboBox cbDoubleGlazingInstalled)
		{
			if (cbWindowArea.Text == "Much Less than Typical" || cbWindowArea.Text == "Much Greater than Typical" || cbDoubleGlazingMultiple.Checked == true)
			{
				WindowPanel.Visible = true;

				// An extreme window area already requires per-window detail, so the multiple
				// checkbox is cleared and locked. It only stays usable when the area is typical.
				if (cbWindowArea.Text == "Much Less than Typical" || cbWindowArea.Text == "Much Greater than Typical")
				{
					cbDoubleGlazingMultiple.Checked = false;
					cbDoubleGlazingMultiple.Enabled = false;
				}
				
				// The percentage has no meaning when windows are listed one by one, so it is set
				// to "0" before being disabled.
				cbDoubleGlazingPercentage.Text = "0";
				cbDoubleGlazingPercentage.Enabled = false;
				DoubleGlazingPercentageMain100.Enabled = false;

				SAP2005General.MakeListNA(ref cbDoubleGlazingType);
				SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);

				// Captures the current location choices before the lists are refilled, so each
				// row's selection can be written back afterwards.
				string[] arText = new string[12] 
				{
					WindowLocation1.Text,
					WindowLocation2.Text,
					WindowLocation3.Text,
					WindowLocation4.Text,
					WindowLocation5.Text,
					WindowLocation6.Text,
					WindowLocation7.Text,
					WindowLocation8.Text,
					WindowLocation9.Text,
					WindowLocation10.Text,
					WindowLocation11.Text,
					WindowLocation12.Text
				};

				string[] arLocations;

				// Offers only the parts of the property that have an age band. For example, if
				// Extension has a band and the second extension is "Not Applicable", the result is
				// Main Property and Extension. If Extension itself is "Not Applicable", only Main
				// Property is offered, whatever the second extension holds.
				if (AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text != "Not Applicable")
				{
					arLocations = new string[] { "Main Property", "Extension", "Extension (Additional)" };
				}
				else if (AgeBandExtension.Text != "Not Applicable" && AgeBandExtension2.Text == "Not Applicable")
				{
					arLocations = new string[] { "Main Property", "Extension" };
				}
				else
				{
					arLocations = new string[] { "Main Property" };
				}	

				// The first row is filled with FillListPA and the other eleven with FillListPA2.
				SAP2005General.FillListPA(ref WindowLocation1, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation2, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation3, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation4, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation5, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation6, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation7, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation8, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation9, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation10, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation11, arLocations);
				SAP2005General.FillListPA2(ref WindowLocation12, arLocations);

				// Restores the captured texts in the same order as arText, index 0 to row 1
				// through index 11 to row 12.
				WindowLocation1.Text = arText[0];
				WindowLocation2.Text = arText[1];
				WindowLocation3.Text = arText[2];
				WindowLocation4.Text = arText[3];
				WindowLocation5.Text = arText[4];
				WindowLocation6.Text = arText[5];
				WindowLocation7.Text = arText[6];
				WindowLocation8.Text = arText[7];
				WindowLocation9.Text = arText[8];
				WindowLocation10.Text = arText[9];
				WindowLocation11.Text = arText[10];
				WindowLocation12.Text = arText[11];
			}
			else
			{
				// Typical area and no multiple glazing: the panel is hidden and the summary
				// controls become editable again.
				WindowPanel.Visible = false;

				cbDoubleGlazingMultiple.Enabled = true;
				cbDoubleGlazingPercentage.Enabled = true;
				// Reruns the percentage handler directly, with a fresh sender, so controls that
				// depend on the percentage are brought back in line after re-enabling.
				DoubleGlazingPercentageMain_SelectedIndexChanged(new object(), new System.EventArgs());
				DoubleGlazingPercentageMain100.Enabled = true;

				// Every row's location list goes through MakeListNA, so the rows no longer carry a
				// location.
				SAP2005General.MakeListNA(ref WindowLocation1);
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

			// Runs in both modes so each row's dependent controls match the location text just set
			// or cleared.
			WindowLocationChanged(WindowLocation1, WindowType1, WindowArea1, Rooflight1);
			WindowLocationChanged(WindowLocation2, WindowType2, WindowArea2, Rooflight2);
			WindowLocationChanged(WindowLocation3, WindowType3, WindowArea3, Rooflight3);
			WindowLocationChanged(WindowLocation4, WindowType4, WindowArea4, Rooflight4);
			WindowLocationChanged(WindowLocation5, WindowType5, WindowArea5, Rooflight5);
			WindowLocationChanged(WindowLocation6, WindowType6, WindowArea6, Rooflight6);
			WindowLocationChanged(WindowLocation7, WindowType7, WindowArea7, Rooflight7);
			WindowLocationChanged(WindowLocation8, WindowType8, WindowArea8, Rooflight8);
			WindowLocationChanged(WindowLocation9, WindowType9, WindowArea9, Rooflight9);
			WindowLocationChanged(WindowLocation10, WindowType10, WindowArea10, Rooflight10);
			WindowLocationChanged(WindowLocation11, WindowType11, WindowArea11, Rooflight11);
			WindowLocationChanged(WindowLocation12, WindowType12, WindowArea12, Rooflight12);

			// Repaints the tab after all twelve rows have changed.
			TabPage6.Refresh();
		}

		/// <summary>
		/// Only "Double" glazing gets an installed-date list. The outer and inner tests both check
		/// for "Double", and any other type sends the list through MakeListNA. The list is rebuilt
		/// around the cut-off year for the current region, with England and Wales as the fallback.
		/// The current selection is converted with ChangeYear first, so the same lettered option
		/// stays selected with the new year.
		/// </summary>
		private void DoubleGlazingTypeMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strRegion = null;
			string strYear = null;

			if (DoubleGlazingTypeMain.Text == "Double")
			{
				if (DoubleGlazingTypeMain.Text == "Double")
				{
					if (PropertyRegion.Text == "England and Wales")
					{
						strYear = lsYearEW;
					}
					else if (PropertyRegion.Text == "Scotland")
					{
						strYear = lsYearScotland;
					}
					else if (PropertyRegion.Text == "Northern Ireland")
					{
						strYear = lsYearNI;
					}
					else
					{
						strYear = lsYearEW;
					}

					// Despite its name, strRegion here holds the previous installed-date text
					// rewritten to the current region's year, not a region name.
					strRegion = ChangeYear(DoubleGlazingInstalledMain.Text);

					// Three fixed options, A, B and C. The year appears in A and B only, so C]
					// Unknown Date survives any region change unchanged.
					SAP2005General.FillListPA(ref DoubleGlazingInstalledMain, new string[] { "A] Pre " + strYear, "B] " + strYear + " or Later", "C] Unknown Date" });

					// Set after the refill, because the refilled list is what the restored text
					// must match.
					DoubleGlazingInstalledMain.Text = strRegion;
				}
				else
				{
					SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
				}
			}
			else
			{
				SAP2005General.MakeListNA(ref DoubleGlazingInstalledMain);
			}
		}

		/// <summary>
		/// Rewrites any of the three regional cut-off years in strInstalled to the year for
		/// PropertyRegion, using the same region-to-year choice as the glazing handler. For
		/// example, with Scotland selected, the text "B] " + lsYearEW + " or Later" becomes "B] " +
		/// lsYearScotland + " or Later". Text that contains none of the years is returned
		/// unchanged.
		/// </summary>
		private string ChangeYear(string strInstalled)
		{
			string strRegion = null;
			string strYear = null;

			strRegion = PropertyRegion.Text;

			if (strRegion == "England and Wales")
			{
				strYear = lsYearEW;
			}
			else if (strRegion == "Scotland")
			{
				strYear = lsYearScotland;
			}
			else if (strRegion == "Northern Ireland")
			{
				strYear = lsYearNI;
			}
			else
			{
				strYear = lsYearEW;
			}

			// All three replacements run in turn. Replacing the target year with itself changes
			// nothing, so the order does not matter for a single year in the text.
			strInstalled = strInstalled.Replace(lsYearEW, strYear);
			strInstalled = strInstalled.Replace(lsYearScotland, strYear);
			strInstalled = strInstalled.Replace(lsYearNI, strYear);

			return strInstalled;
		}

		/// <summary>
		/// Insulation evidence can only be recorded for the three insulated wall types. Any other
		/// choice sends the evidence list through MakeListNA.
		/// </summary>
		private void WallInsulationMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (WallInsulationMain.Text == "Filled Cavity" || WallInsulationMain.Text == "External" || WallInsulationMain.Text == "Internal")
			{
				SAP2005General.FillListPA(ref WallInsulationEvidenceMain, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref WallInsulationEvidenceMain);
			}
		}

		/// <summary>
		/// Same rule as the main wall, applied to the alternative wall's evidence list.
		/// </summary>
		private void WallInsulationAlt_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (WallInsulationAlt.Text == "Filled Cavity" || WallInsulationAlt.Text == "External" || WallInsulationAlt.Text == "Internal")
			{
				SAP2005General.FillListPA(ref WallInsulationEvidenceAlt, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref WallInsulationEvidenceAlt);
			}
		}

		/// <summary>
		/// Same rule, applied to the first extension's wall.
		/// </summary>
		private void WallInsulationExtension_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (WallInsulationExtension.Text == "Filled Cavity" || WallInsulationExtension.Text == "External" || WallInsulationExtension.Text == "Internal")
			{
				SAP2005General.FillListPA(ref WallInsulationEvidenceExtension, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension);
			}
		}

		/// <summary>
		/// Same rule, applied to the second extension's wall.
		/// </summary>
		private void WallInsulationExtension2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (WallInsulationExtension2.Text == "Filled Cavity" || WallInsulationExtension2.Text == "External" || WallInsulationExtension2.Text == "Internal")
			{
				SAP2005General.FillListPA(ref WallInsulationEvidenceExtension2, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref WallInsulationEvidenceExtension2);
			}
		}

		/// <summary>
		/// Conservatory measurements apply only when the type is "Not Separated". That choice
		/// enables area, perimeter and the double-glazed box, and offers heights from 0.5 to 4
		/// storeys in half-storey steps. Any other type disables them and resets area and perimeter
		/// to "0" and the checkbox to unticked. This way a later type change cannot leave stale
		/// sizes behind.
		/// </summary>
		private void ConservatoryType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (ConservatoryType.Text == "Not Separated")
			{
				ConservatoryArea.Enabled = true;
				ConservatoryPerimeter.Enabled = true;
				SAP2005General.FillListPA(ref ConservatoryHeight, new string[] { "0.5 storey", "1 storey", "1.5 storey", "2 storey", "2.5 storey", "3 storey", "3.5 storey", "4 storey" });
				ConservatoryDoubleGlazed.Enabled = true;
			}
			else
			{
				ConservatoryArea.Enabled = false;
				ConservatoryPerimeter.Enabled = false;
				SAP2005General.MakeListNonSelectable(ref ConservatoryHeight, "Not Applicable");
				ConservatoryDoubleGlazed.Enabled = false;
				ConservatoryArea.Text = "0";
				ConservatoryPerimeter.Text = "0";
				ConservatoryDoubleGlazed.Checked = false;
			}
		}

		/// <summary>
		/// The Scotland checkboxes depend on the transaction type, so they are recomputed on every
		/// change.
		/// </summary>
		private void TransactionType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			ChangeScotland();
		}

		/// <summary>
		/// Sets the two Scotland checkboxes from region and transaction type. In Scotland with
		/// "Single Survey", both are forced on and locked. In Scotland with any other type they are
		/// enabled, and their ticks are left as they were. Outside Scotland both are cleared and
		/// disabled.
		/// </summary>
		private void ChangeScotland()
		{
			string strTransactionType = null;

			strTransactionType = TransactionType.Text;

			if (PropertyRegion.Text == "Scotland")
			{
				if (strTransactionType == "Single Survey")
				{
					ScotlandCR.Enabled = false;
					ScotlandCR.Checked = true;
					ScotlandER.Enabled = false;
					ScotlandER.Checked = true;
				}
				else
				{
					ScotlandCR.Enabled = true;
					ScotlandER.Enabled = true;
				}
			}
			else
			{
				ScotlandCR.Enabled = false;
				ScotlandCR.Checked = false;
				ScotlandER.Enabled = false;
				ScotlandER.Checked = false;
			}
		}

		/// <summary>
		/// Rebuilds region-specific lists when the region changes. It captures the transaction type
		/// and the six age band texts first, because refilling a list can replace its text. It then
		/// refills each list and writes back the captured value, mapped to the new region's labels.
		/// If the region matches none of the three names, no lists are refilled, but the
		/// roof-extension enabling and ChangeScotland still run.
		/// </summary>
		private void Region_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			string strText = null;
			string strAgeBand = null;
			string strAgeBandExtension = null;
			string strAgeBandExtension2 = null;
			string strAgeBandRoof = null;
			string strAgeBandRoofExtension = null;
			string strAgeBandRoofExtension2 = null;

			strText = TransactionType.Text;
			strAgeBand = AgeBandMain.Text;
			strAgeBandExtension = AgeBandExtension.Text;
			strAgeBandExtension2 = AgeBandExtension2.Text;
			strAgeBandRoof = AgeBandRoof.Text;
			strAgeBandRoofExtension = AgeBandRoofExtension.Text;
			strAgeBandRoofExtension2 = AgeBandRoofExtension2.Text;

			if (PropertyRegion.Text == "England and Wales")
			{
				SAP2005General.FillListPA(ref TransactionType, new string[] { "Marketed Sale", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

				// "Single Survey" exists only in the Scotland list, so it is swapped for "Marketed
				// Sale" to keep the restored text valid. For example, moving from Scotland to
				// England and Wales with "Single Survey" selected gives "Marketed Sale".
				if (strText == "Single Survey")
				{
					strText = "Marketed Sale";
				}

				TransactionType.Text = strText;
				// Only England and Wales enable WelshEPC. The other two regions also clear its
				// tick.
				WelshEPC.Enabled = true;

				// Eleven bands, A to K. The main list uses FillListPA and the other five use
				// FillListPA2.
				SAP2005General.FillListPA(ref AgeBandMain, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension2, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoof, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension2, new string[] { "A] Pre 1900", "B] 1900-1929", "C] 1930-1949", "D] 1950-1966", "E] 1967-1975", "F] 1976-1982", "G] 1983-1990", "H] 1991-1995", "I] 1996-2002", "J] 2003-2006", "K] 2007 Onwards" });

				// Each captured band is mapped letter-for-letter to this region's label. Values
				// the mapper does not know, such as "Not Applicable", come back unchanged.
				AgeBandMain.Text = ChangeAgeBandEW(strAgeBand);
				AgeBandExtension.Text = ChangeAgeBandEW(strAgeBandExtension);
				AgeBandExtension2.Text = ChangeAgeBandEW(strAgeBandExtension2);
				AgeBandRoof.Text = ChangeAgeBandEW(strAgeBandRoof);
				AgeBandRoofExtension.Text = ChangeAgeBandEW(strAgeBandRoofExtension);
				AgeBandRoofExtension2.Text = ChangeAgeBandEW(strAgeBandRoofExtension2);
			}
			else if (PropertyRegion.Text == "Scotland")
			{
				SAP2005General.FillListPA(ref TransactionType, new string[] { "Single Survey", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

				// The reverse swap: "Marketed Sale" is absent from the Scotland list, so it
				// becomes "Single Survey".
				if (strText == "Marketed Sale")
				{
					strText = "Single Survey";
				}

				TransactionType.Text = strText;
				WelshEPC.Enabled = false;
				WelshEPC.Checked = false;

				SAP2005General.FillListPA(ref AgeBandMain, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoof, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1964", "E] 1965-1975", "F] 1976-1983", "G] 1984-1991", "H] 1992-1998", "I] 1999-2002", "J] 2003-2007", "K] 2008 Onwards" });

				AgeBandMain.Text = ChangeAgeBandScotland(strAgeBand);
				AgeBandExtension.Text = ChangeAgeBandScotland(strAgeBandExtension);
				AgeBandExtension2.Text = ChangeAgeBandScotland(strAgeBandExtension2);
				AgeBandRoof.Text = ChangeAgeBandScotland(strAgeBandRoof);
				AgeBandRoofExtension.Text = ChangeAgeBandScotland(strAgeBandRoofExtension);
				AgeBandRoofExtension2.Text = ChangeAgeBandScotland(strAgeBandRoofExtension2);
			}
			else if (PropertyRegion.Text == "Northern Ireland")
			{
				SAP2005General.FillListPA(ref TransactionType, new string[] { "Marketed Sale", "Non-Marketed Sale", "Rental (Social)", "Rental (Private)", "Not Sale or Rental" });

				if (strText == "Single Survey")
				{
					strText = "Marketed Sale";
				}

				TransactionType.Text = strText;
				WelshEPC.Enabled = false;
				WelshEPC.Checked = false;

				SAP2005General.FillListPA(ref AgeBandMain, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoof, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });
				SAP2005General.FillListPA2(ref AgeBandRoofExtension2, new string[] { "A] Pre 1919", "B] 1919-1929", "C] 1930-1949", "D] 1950-1973", "E] 1974-1977", "F] 1978-1985", "G] 1986-1991", "H] 1992-1999", "I] 2000-2006", "K] 2007 Onwards" });

				AgeBandMain.Text = ChangeAgeBandNI(strAgeBand);
				AgeBandExtension.Text = ChangeAgeBandNI(strAgeBandExtension);
				AgeBandExtension2.Text = ChangeAgeBandNI(strAgeBandExtension2);
				AgeBandRoof.Text = ChangeAgeBandNI(strAgeBandRoof);
				AgeBandRoofExtension.Text = ChangeAgeBandNI(strAgeBandRoofExtension);
				AgeBandRoofExtension2.Text = ChangeAgeBandNI(strAgeBandRoofExtension2);
			}

			// A roof age band for an extension only makes sense when that extension has its own
			// band, so an empty or "Not Applicable" extension disables it.
			if (AgeBandExtension.Text == "Not Applicable" || AgeBandExtension.Text == "")
			{
				AgeBandRoofExtension.Enabled = false;
			}
			else
			{
				AgeBandRoofExtension.Enabled = true;
			}

			if (AgeBandExtension2.Text == "Not Applicable" || AgeBandExtension2.Text == "")
			{
				AgeBandRoofExtension2.Enabled = false;
			}
			else
			{
				AgeBandRoofExtension2.Enabled = true;
			}

			// Called last so it reads the new region and the refilled transaction type.
			ChangeScotland();
		}	

		/// <summary>
		/// Maps Scotland and Northern Ireland age band labels to the England and Wales label with
		/// the same letter. For example, "G] 1986-1991" becomes "G] 1983-1990". Labels shared by
		/// both source regions, such as "A] Pre 1919", appear once because switch labels must be
		/// unique. Input that matches no case, including labels already in England and Wales form,
		/// is returned as passed in.
		/// </summary>
		protected string ChangeAgeBandEW(string strAgeBand)
		{
			string strText = null;

			strText = strAgeBand;

			switch (strText)
			{
				case "A] Pre 1919":
					strAgeBand = "A] Pre 1900";
					break;
				case "B] 1919-1929":
					strAgeBand = "B] 1900-1929";
					break;
				case "C] 1930-1949":
					strAgeBand = "C] 1930-1949";
					break;
				case "D] 1950-1964":
					strAgeBand = "D] 1950-1966";
					break;
				case "E] 1965-1975":
					strAgeBand = "E] 1967-1975";
					break;
				case "F] 1976-1983":
					strAgeBand = "F] 1976-1982";
					break;
				case "G] 1984-1991":
					strAgeBand = "G] 1983-1990";
					break;
				case "H] 1992-1998":
					strAgeBand = "H] 1991-1995";
					break;
				case "I] 1999-2002":
					strAgeBand = "I] 1996-2002";
					break;
				case "J] 2003-2007":
					strAgeBand = "J] 2003-2006";
					break;
				case "K] 2008 Onwards":
					strAgeBand = "K] 2007 Onwards";
					break;
				case "D] 1950-1973":
					strAgeBand = "D] 1950-1966";
					break;
				case "E] 1974-1977":
					strAgeBand = "E] 1967-1975";
					break;
				case "F] 1978-1985":
					strAgeBand = "F] 1976-1982";
					break;
				case "G] 1986-1991":
					strAgeBand = "G] 1983-1990";
					break;
				case "H] 1992-1999":
					strAgeBand = "H] 1991-1995";
					break;
				case "I] 2000-2006":
					strAgeBand = "I] 1996-2002";
					break;
				// The Northern Ireland K label is identical to the England and Wales one, so this
				// case maps it to itself.
				case "K] 2007 Onwards":
					strAgeBand = "K] 2007 Onwards";
					break;
			}

			return strAgeBand;
		}

		/// <summary>
		/// Maps England and Wales and Northern Ireland labels to the Scotland label with the same
		/// letter. For example, "K] 2007 Onwards" becomes "K] 2008 Onwards". Scotland's own A, B
		/// and C labels appear as cases that map to themselves, because Northern Ireland shares
		/// them. Scotland's D to K labels match no case and pass through unchanged.
		/// </summary>
		protected string ChangeAgeBandScotland(string strAgeBand)
		{
			string strText = null;

			strText = strAgeBand;

			switch (strText)
			{
				case "A] Pre 1900":
					strAgeBand = "A] Pre 1919";
					break;
				case "B] 1900-1929":
					strAgeBand = "B] 1919-1929";
					break;
				case "C] 1930-1949":
					strAgeBand = "C] 1930-1949";
					break;
				case "D] 1950-1966":
					strAgeBand = "D] 1950-1964";
					break;
				case "E] 1967-1975":
					strAgeBand = "E] 1965-1975";
					break;
				case "F] 1976-1982":
					strAgeBand = "F] 1976-1983";
					break;
				case "G] 1983-1990":
					strAgeBand = "G] 1984-1991";
					break;
				case "H] 1991-1995":
					strAgeBand = "H] 1992-1998";
					break;
				case "I] 1996-2002":
					strAgeBand = "I] 1999-2002";
					break;
				case "J] 2003-2006":
					strAgeBand = "J] 2003-2007";
					break;
				case "K] 2007 Onwards":
					strAgeBand = "K] 2008 Onwards";
					break;
				case "A] Pre 1919":
					strAgeBand = "A] Pre 1919";
					break;
				case "B] 1919-1929":
					strAgeBand = "B] 1919-1929";
					break;
				case "D] 1950-1973":
					strAgeBand = "D] 1950-1964";
					break;
				case "E] 1974-1977":
					strAgeBand = "E] 1965-1975";
					break;
				case "F] 1978-1985":
					strAgeBand = "F] 1976-1983";
					break;
				case "G] 1986-1991":
					strAgeBand = "G] 1984-1991";
					break;
				case "H] 1992-1999":
					strAgeBand = "H] 1992-1998";
					break;
				case "I] 2000-2006":
					strAgeBand = "I] 1999-2002";
					break;
			}

			return strAgeBand;
		}

		/// <summary>
		/// Maps England and Wales and Scotland labels to the Northern Ireland label with the same
		/// letter. The exception is J, because the Northern Ireland list has no J entry.
		/// </summary>
		protected string ChangeAgeBandNI(string strAgeBand)
		{
			string strText = null;

			strText = strAgeBand;

			switch (strText)
			{
				case "A] Pre 1900":
					strAgeBand = "A] Pre 1919";
					break;
				case "B] 1900-1929":
					strAgeBand = "B] 1919-1929";
					break;
				case "C] 1930-1949":
					strAgeBand = "C] 1930-1949";
					break;
				case "D] 1950-1966":
					strAgeBand = "D] 1950-1973";
					break;
				case "E] 1967-1975":
					strAgeBand = "E] 1974-1977";
					break;
				case "F] 1976-1982":
					strAgeBand = "F] 1978-1985";
					break;
				case "G] 1983-1990":
					strAgeBand = "G] 1986-1991";
					break;
				case "H] 1991-1995":
					strAgeBand = "H] 1992-1999";
					break;
				case "I] 1996-2002":
					strAgeBand = "I] 2000-2006";
					break;
				// Both J labels collapse to "I] 2000-2006", so the letter is not recovered on a
				// round trip. For example, England and Wales "J] 2003-2006" becomes Northern
				// Ireland I, which maps back to England and Wales "I] 1996-2002".
				case "J] 2003-2006":
					strAgeBand = "I] 2000-2006";
					break;
				case "K] 2007 Onwards":
					strAgeBand = "K] 2007 Onwards";
					break;
				case "A] Pre 1919":
					strAgeBand = "A] Pre 1919";
					break;
				case "B] 1919-1929":
					strAgeBand = "B] 1919-1929";
					break;
				case "D] 1950-1964":
					strAgeBand = "D] 1950-1973";
					break;
				case "E] 1965-1975":
					strAgeBand = "E] 1974-1977";
					break;
				case "F] 1976-1983":
					strAgeBand = "F] 1978-1985";
					break;
				case "G] 1984-1991":
					strAgeBand = "G] 1986-1991";
					break;
				case "H] 1992-1998":
					strAgeBand = "H] 1992-1999";
					break;
				case "I] 1999-2002":
					strAgeBand = "I] 2000-2006";
					break;
				case "J] 2003-2007":
					strAgeBand = "I] 2000-2006";
					break;
				case "K] 2008 Onwards":
					strAgeBand = "K] 2007 Onwards";
					break;
			}

			return strAgeBand;
		}

		/// <summary>
		/// Floor insulation evidence is only offered for "Retro Fitted". Any other value sends the
		/// evidence list through MakeListNA.
		/// </summary>
		private void BasementFloorInsulation_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (BasementFloorInsulation.Text == "Retro Fitted")
			{
				SAP2005General.FillListPA(ref BasementFloorInsulationEvidence, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref BasementFloorInsulationEvidence);
			}
		}

		/// <summary>
		/// Same rule for the ground floor.
		/// </summary>
		private void GroundFloorInsulation_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (GroundFloorInsulation.Text == "Retro Fitted")
			{
				SAP2005General.FillListPA(ref GroundFloorInsulationEvidence, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref GroundFloorInsulationEvidence);
			}
		}

		/// <summary>
		/// Same rule for the first floor.
		/// </summary>
		private void FirstFloorInsulation_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (FirstFloorInsulation.Text == "Retro Fitted")
			{
				SAP2005General.FillListPA(ref FirstFloorInsulationEvidence, new string[] { "Observed", "Documentary" });
			}
			else
			{
				SAP2005General.MakeListNA(ref FirstFloorInsulationEvidence);
			}
		}
	}
}
