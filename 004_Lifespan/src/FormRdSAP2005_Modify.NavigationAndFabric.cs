/*
 * Drives the RdSAP 2005 edit form's cascading inputs and its tab navigation. A selection in one
 * combo box rebuilds the option lists, enabled state and layout of the controls that depend on it,
 * using the SAP2005General list helpers. The water-heating list is rebuilt from the primary,
 * secondary and boiler-source choices, together with form fields that hold the selected boiler's
 * store type, main type, combi flags and group. Navigation steps between input tabs and skips the
 * extension and flats tabs that don't apply. Each move reruns the tab handler, which ticks the
 * matching menu item, focuses the tab's first input and sets Next and Previous. Saving validates
 * and stores the data, opens the improvement-measures dialog and then hides the form.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.SqlServerCe;

namespace Lifespan
{
	public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
	{
		#region Sub Procedures

		/// <summary>
		/// Rebuilds the water-heating choices from the current heating setup. Every input is read
		/// before any list is refilled, so the earlier selection can be written back afterwards.
		/// Two independent passes run. The first reacts to boiler-database sources. The second
		/// reacts to "None" primary heating or to Table 4b and declared-value sources. When primary
		/// heating is "None" with a database source, the second pass's list replaces the first.
		/// </summary>
		private void RefreshWaterHeating()
		{
			string primaryHeatingType = null;
			string primaryHeatingType2 = null;
			string boilerSelect = null;
			string secondaryHeatingType = null;
			string waterHeatingTypeRDSAP = null;

			primaryHeatingType = PrimaryHeatingType1.Text;
			// Read as a value rather than from a control's Text. It is compared with fuel names
			// such as "Gas" in the group branches below.
			primaryHeatingType2 = PrimaryHeatingType2;
			boilerSelect = BoilerSelect.Text;
			secondaryHeatingType = SecondaryHeatingType1.Text;
			waterHeatingTypeRDSAP = WaterHeatingTypeRDSAP.Text;

			// Default list. It stands whenever neither pass below matches, for example
			// micro-cogeneration with a store type other than "Within".
			SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler"});

			// Micro-cogeneration narrows the list only when the selected store type is exactly
			// "Within".
			if (boilerSelect == "Boiler Efficiency Database (Micro-Cogeneration)")
			{
				if (strSelectedStoreType == "Within")
				{
					SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"Micro-Cogeneration"});
				}
			}
			else if (boilerSelect == "Boiler Efficiency Database (Gas-LPG-Oil)" || boilerSelect == "Boiler Efficiency Database (Cooker Boilers)")
			{
				// Store type is tested before main type, so a storage combination store or a CPSU
				// wins over a "Combi" main type. Each of these locks the list to one fixed entry.
				// The storage test is a substring match.
				if (strSelectedStoreType.Contains("Storage Combination Boiler"))
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Storage combi boiler");
				}
				else if (strSelectedStoreType == "CPSU")
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "CPSU");
				}
				else if (strSelectedMainType == "Combi")
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Combi boiler");
				}
				else
				{
					// Regular database boilers offer "From secondary heating system" only when a
					// secondary system exists. An empty earlier choice defaults to "From main
					// heating system".
					if (secondaryHeatingType != "None")
					{
						SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
					}
					else
					{
						SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
					}
					if (waterHeatingTypeRDSAP == "")
					{
						WaterHeatingTypeRDSAP.Text = "From main heating system";
					}
					else
					{
						WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
					}
				}
			}


			// With no primary heating, every main-system and combi option is removed. The earlier
			// choice is written back as it was, with no default when it was empty.
			if (primaryHeatingType == "None")
			{
				if (secondaryHeatingType != "None")
				{
					SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
				}
				else
				{
					SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
				}
				WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
			}
			else if (boilerSelect == "SAP 2005 Table 4b" || boilerSelect == "Manufacturers Declared Value")
			{
				// The checks run in a fixed order: community heating, electric CPSU, CPSU,
				// auto-combi, combi, then boiler group. A community system therefore locks the
				// list even when the combi flags are set.
				if (SAP2005.IsCommunity(primaryHeatingType))
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Community htg/CHP");
				}
				else if (PrimaryHeatingType4.Text == "Electric CPSU, heated space")
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Electric CPSU");
				}
				else if (PrimaryHeatingType3.Text == "Combined Primary Storage Unit")
				{
					SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "CPSU");
				}
				else if (fSelectedAutoCombi)
				{
					// When auto-combi and storage combi are both set, only the two combi types are
					// offered. Any other earlier choice, such as "Electric immersion", falls back
					// to "Combi boiler".
					if (fSelectedStorageCombi)
					{
						SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"Combi boiler", "Storage combi boiler"});
						if (waterHeatingTypeRDSAP != "Combi boiler" && waterHeatingTypeRDSAP != "Storage combi boiler")
						{
							WaterHeatingTypeRDSAP.Text = "Combi boiler";
						}
						else
						{
							WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
						}
					}
					else
					{
						// An auto-combi that isn't a storage combi gets a single fixed entry.
						SAP2005General.MakeListNonSelectable(ref WaterHeatingTypeRDSAP, "Combi boiler");
					}
				}
				else if (fSelectedCombi)
				{
					// A storage-capable combi keeps the full list plus both combi types. Unlike
					// the non-storage case below, an empty earlier choice stays empty rather than
					// defaulting.
					if (fSelectedStorageCombi)
					{
						if (secondaryHeatingType != "None")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
					}
					else
					{
						if (secondaryHeatingType != "None")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}

						if (waterHeatingTypeRDSAP == "")
						{
							WaterHeatingTypeRDSAP.Text = "From main heating system";
						}
						else
						{
							WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
						}
					}
				}
				else if (intSelectedGroup == 4 | intSelectedGroup == 6)
				{
					if (secondaryHeatingType != "None")
					{
						if (primaryHeatingType2 == "Electricity (7-hour off-peak)")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From secondary heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else if (primaryHeatingType2 == "Gas")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
					}
					else
					{
						if (primaryHeatingType2 == "Electricity (7-hour off-peak)")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else if (primaryHeatingType2 == "Gas")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
					}
					WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;

				}
				else
				{
					// The remaining boilers keep "From main heating system". Off-peak electricity
					// is tested before group 5, so an off-peak group-5 boiler gets the immersion
					// variants and not the heat-exchanger entries. An empty earlier choice
					// defaults to "From main heating system".
					if (secondaryHeatingType != "None")
					{
						if (primaryHeatingType2 == "Electricity (7-hour off-peak)")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else if (intSelectedGroup == 5)
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Heat exchanger (pre-1998)", "Heat exchanger (post-1998)"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
					}
					else
					{
						if (primaryHeatingType2 == "Electricity (7-hour off-peak)")
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
						else if (intSelectedGroup == 5)
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Heat exchanger (pre-1998)", "Heat exchanger (post-1998)"});
						}
						else
						{
							SAP2005General.FillListPA(ref WaterHeatingTypeRDSAP, new string[] {"None", "From main heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point"});
						}
					}
					if (waterHeatingTypeRDSAP == "")
					{
						WaterHeatingTypeRDSAP.Text = "From main heating system";
					}
					else
					{
						WaterHeatingTypeRDSAP.Text = waterHeatingTypeRDSAP;
					}
				}
			}
		}

		/// <summary>
		/// Sets an insulation list to match a wall construction by way of a group number. Group 1
		/// covers stone, solid brick and system build, group 2 covers cavity, and group 3 covers
		/// timber frame and "Not Applicable". For example, "Cavity" gives group 2, whose list puts
		/// "Filled Cavity" in front of the four shared choices. The main and alternate walls both
		/// use this method, so a new construction value needs a case here before either wall offers
		/// insulation.
		/// </summary>
		private void FillWallInsulation(ComboBox cbWallConstruction, ComboBox cbWallInsulation)
		{
			int wallInsulationGroup = 0;
			switch (cbWallConstruction.Text)
			{
				case "Not Applicable" :
					wallInsulationGroup = 3;
					break;
				case "Stone (Granite or Whin)" :
					wallInsulationGroup = 1;
					break;
				case "Stone (Sandstone)" :
					wallInsulationGroup = 1;
					break;
				case "Solid Brick" :
					wallInsulationGroup = 1;
					break;
				case "Cavity" :
					wallInsulationGroup = 2;
					break;
				case "Timber Frame" :
					wallInsulationGroup = 3;
					break;
				case "System Build" :
					wallInsulationGroup = 1;
					break;
				// Empty or unrecognised text lands here and clears the insulation list rather than
				// marking it not applicable.
				default :
					wallInsulationGroup = 0;
					break;
			}
			if (wallInsulationGroup == 1)
			{
				SAP2005General.FillListPA(ref cbWallInsulation, new string[] {"External", "Internal", "As Built", "Unknown"});
			}
			else if (wallInsulationGroup == 2)
			{
				SAP2005General.FillListPA(ref cbWallInsulation, new string[] {"Filled Cavity", "External", "Internal", "As Built", "Unknown"});
			}
			else if (wallInsulationGroup == 3)
			{
				SAP2005General.MakeListNA(ref cbWallInsulation);
			}
			else
			{
				SAP2005General.ClearList(ref cbWallInsulation);
			}
		}

		/// <summary>
		/// Updates the glazing-type and installation-date lists after the glazed percentage
		/// changes. The percentage is compared as text, so only the exact string "0" marks both
		/// lists not applicable. Any other value, including empty, refills the type list and writes
		/// the current type back.
		/// </summary>
		private void DoubleGlazingPercentageChanged(ref ComboBox cbDoubleGlazingPercentage, ref ComboBox cbDoubleGlazingType, ref ComboBox cbDoubleGlazingInstalled)
		{
			string ddgiNew = null;
			string strYearVar = null;

			if (cbDoubleGlazingPercentage.Text == "0")
			{
				SAP2005General.MakeListNA(ref cbDoubleGlazingType);
				SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);
			}
			else
			{
				string ddgt = cbDoubleGlazingType.Text;
				SAP2005General.FillListPA(ref cbDoubleGlazingType, new string[] {"Double", "Triple", "Secondary"});
				cbDoubleGlazingType.Text = ddgt;
				// Only double glazing has a date band. Triple and secondary glazing mark the
				// installation list not applicable.
				if (cbDoubleGlazingType.Text == "Double")
				{
					// The cut-off year label depends on the region. Any other or empty region uses
					// the England and Wales value.
					if (PropertyRegion.Text == "England and Wales")
					{
						strYearVar = lsYearEW;
					}
					else if (PropertyRegion.Text == "Scotland")
					{
						strYearVar = lsYearScotland;
					}
					else if (PropertyRegion.Text == "Northern Ireland")
					{
						strYearVar = lsYearNI;
					}
					else
					{
						strYearVar = lsYearEW;
					}

					// ChangeYear reads the installation text before the list is rebuilt, and its
					// result is written back afterwards. With year label Y, the rebuilt list reads
					// "A] Pre Y", "B] Y or Later", "C] Unknown Date".
					ddgiNew = ChangeYear(cbDoubleGlazingInstalled.Text);
					SAP2005General.FillListPA(ref cbDoubleGlazingInstalled, new string[] {"A] Pre " + strYearVar, "B] " + strYearVar + " or Later", "C] Unknown Date"});
					cbDoubleGlazingInstalled.Text = ddgiNew;
				}
				else
				{
					SAP2005General.MakeListNA(ref cbDoubleGlazingInstalled);
				}

			}
		}

		#endregion

		#region Form Access

		/// <summary>
		/// Both help entry points open the same help topic, keyed by the form's name.
		/// </summary>
		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			Lifespan.Core.Utilities.ShowHelp("FormRdSAP2005_Modify");
		}

		public void Form_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Lifespan.Core.Utilities.ShowHelp("FormRdSAP2005_Modify");
		}

		/// <summary>
		/// Scales the layout to the screen. The design tab height is multiplied by the ratio of
		/// working-area height to design form height, and the scaled tab height is then added to
		/// the window and comments panels. For example, a design form height of 600 on a 1200-pixel
		/// working area doubles the tab height. The pen width is scaled the same way from a base of
		/// 2.
		/// </summary>
		private void Input_Load(object sender, System.EventArgs e)
		{
			intActualFormHeight = Screen.PrimaryScreen.WorkingArea.Height;
			intActualTabHeight = Convert.ToInt32(intDesignTabHeight * (intActualFormHeight / intDesignFormHeight));
			intActualPenWidth = Convert.ToInt32(2 * (intActualFormHeight / intDesignFormHeight));
			//Adapt to screen size
			WindowPanel.Height = WindowPanel.Height + intActualTabHeight;
			Comments.Height = Comments.Height + intActualTabHeight;
		}

		/// <summary>
		/// Moves one tab forward or back, clamped to tabs 0 to 16. It skips tab 7 when the first
		/// extension's age band is "Not Applicable", tab 8 when the second's is, and the flats tab
		/// when SAP2005.IsFlat is false for the dwelling type. Only one skip rule applies per move,
		/// so the tab it lands on is not checked again.
		/// </summary>
		private void NavigateMenu(bool fForward)
		{
			int intTC = InputTabControl.SelectedIndex;

			//Tabs to Hide and Show
			if (fForward == true)
			{
				if (intTC < 16)
				{
					intTC = intTC + 1;

					// Moving forward from 6 with no first extension jumps straight to 9. This also
					// passes tab 8, even when a second extension exists.
					if (intTC == 7 && AgeBandExtension.Text == "Not Applicable")
					{
						intTC = intTC + 2;
					}
					else if (intTC == 8 && AgeBandExtension2.Text == "Not Applicable")
					{
						intTC = intTC + 1;
					}
					else if (intTC == intFlatsIndex && SAP2005.IsFlat(DwellingType1.Text) == false)
					{
						intTC = intTC + 1;
					}
				}
				else
				{
					intTC = 16;
				}
			}
			else
			{
				if (intTC > 0)
				{
					intTC = intTC - 1;

					// Backward moves mirror the forward ones. From 9 with both extensions "Not
					// Applicable", the index becomes 8 and then drops two more to 6. With only the
					// second extension missing, it drops one to 7.
					if (intTC == 7 && AgeBandExtension.Text == "Not Applicable")
					{
						intTC = intTC - 1;
					}
					else if (intTC == 8 && AgeBandExtension2.Text == "Not Applicable")
					{
						if (AgeBandExtension.Text == "Not Applicable")
						{
							intTC = intTC - 2;
						}
						else
						{
							intTC = intTC - 1;
						}
					}
					else if (intTC == intFlatsIndex && SAP2005.IsFlat(DwellingType1.Text) == false)
					{
						intTC = intTC - 1;
					}
				}
				else
				{
					intTC = 0;
				}
			}
			// The handler is called directly after the index is set. This refreshes the menu
			// ticks, focus and Next/Previous state even when the index is unchanged at either end.
			InputTabControl.SelectedIndex = intTC;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		/// <summary>
		/// Enables the menu items for optional sections. The items for tabs 7 and 8 follow each
		/// extension's age band, MenuItem1_16 follows SAP2005.IsFlat, and MenuItem1_11 is always
		/// disabled. An exception from any step is swallowed, and the items already set keep their
		/// values.
		/// </summary>
		private void EnableMenuItems()
		{
			try
			{
				MenuItem1_7_2.Enabled = AgeBandExtension.Text != "Not Applicable" ? true : false;
				MenuItem1_7_3.Enabled = AgeBandExtension2.Text != "Not Applicable" ? true : false;
				MenuItem1_11.Enabled = false;
				MenuItem1_16.Enabled = SAP2005.IsFlat(DwellingType1.Text) ? true : false;
			}
			catch {}
		}

		#endregion

		#region Form Events

		/// <summary>
		/// Runs on each tab change and after each programmatic move. ClearMenuItems runs before the
		/// tab's own menu item is ticked and its first input is focused. Tab 16 ticks no item and
		/// only focuses Comments. The community and flats cases use constant indexes, which the
		/// switch requires.
		/// </summary>
		private void InputTabControl_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			int intTC = InputTabControl.SelectedIndex;
			ClearMenuItems();

						switch (intTC) {
							case 0:
								MenuItem1_1.Checked = true;
								Address1.Focus();
								break;
							case 1:
								MenuItem1_2.Checked = true;
								DwellingType1.Focus();
								break;
							case 2:
								MenuItem1_3_1.Checked = true;
								AgeBandMain.Focus();
								break;
							case 3:
								MenuItem1_4_1.Checked = true;
								AgeBandExtension.Focus();
								break;
							case 4:
								MenuItem1_5_1.Checked = true;
								AgeBandExtension2.Focus();
								break;
							case 5:
								MenuItem1_6.Checked = true;
								WindowAreaMain.Focus();
								break;
							case 6:
								MenuItem1_7_1.Checked = true;
								DimensionType.Focus();
								break;
							case 7:
								MenuItem1_7_2.Checked = true;
								GroundFloorAreaExtension.Focus();
								break;
							case 8:
								MenuItem1_7_3.Checked = true;
								GroundFloorAreaExtension2.Focus();
								break;
							case 9:
								MenuItem1_10.Checked = true;
								PrimaryHeatingType1.Focus();
								break;
							case intCommunityIndex:
								MenuItem1_11.Checked = true;
								MainsDistributionType.Focus();
								break;
							case 11:
								MenuItem1_12.Checked = true;
								SecondaryHeatingType1.Focus();
								break;
							case 12:
								MenuItem1_13.Checked = true;
								WaterHeatingTypeRDSAP.Focus();
								break;
							case 13:
								MenuItem1_14.Checked = true;
								LELpercentage.Focus();
								break;
							case 14:
								MenuItem1_15.Checked = true;
								ConservatoryArea.Focus();
								break;
							case intFlatsIndex:
								MenuItem1_16.Checked = true;
								BlockCorridorType.Focus();
								break;
							case 16:
								Comments.Focus();
								break;
						}

						// Previous is disabled on tab 0 and Next on tab 16, matching the clamps in
						// NavigateMenu.
						if (intTC == 0) {
							MenuItemNext.Enabled = true;
							MenuItemPrevious.Enabled = false;
						} else if (intTC == 16) {
							MenuItemNext.Enabled = false;
							MenuItemPrevious.Enabled = true;
						} else {
							MenuItemNext.Enabled = true;
							MenuItemPrevious.Enabled = true;
						}
					}

		/// <summary>
		/// Each menu handler sets the index and calls the tab handler directly, as NavigateMenu
		/// does. No skip rules apply here.
		/// </summary>
		private void MenuItem1_1_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 0;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_2_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 1;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_6_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 5;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_3_1_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 2;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_4_1_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 3;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_5_1_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 4;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_10_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 9;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_12_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 11;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_13_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 12;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_14_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 13;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_15_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 14;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_16_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = intFlatsIndex;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		/// <summary>
		/// The extra items under each age-band menu open the same tab as that menu's first item:
		/// tab 2, 3 or 4.
		/// </summary>
		private void MenuItem1_3_2_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 2;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_3_3_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 2;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_4_2_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 3;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_4_3_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 3;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_5_2_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 4;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void MenuItem1_5_3_Click(object sender, System.EventArgs e)
		{
			InputTabControl.SelectedIndex = 4;
			InputTabControl_SelectedIndexChanged(new object(), new EventArgs());
		}

		private void btnSave_Click(object sender, System.EventArgs e)
		{
			mLogs.WriteLogSectionHeader("SAVE Button Clicked...");
			// This runs before ValidateData, so validation sees "Not Applicable" evidence when
			// there is no alternate wall.
			if (WallLocationAlt.Text == "Not Applicable")
			{
				WallInsulationEvidenceAlt.Text = "Not Applicable";
			}

			// SaveData runs only after validation passes. Its result decides whether the
			// improvement dialog opens and the form closes. On failure the form stays open.
			bool isSave = ValidateData();
			if (isSave == true)
			{
				mLogs.WriteToLog("Data Validated OK");
				isSave = SaveData();
				mLogs.WriteToLog("Data Calculated and Saved");
			}

			if (isSave == true)
			{
				// show improvement form
				try
				{
					mLogs.WriteToLog("SaveData was ok");
					mLogs.WriteToLog("Selecting Improvements...");
					// Improvements stored for PropertyCode and the edited data, converted through
					// SAP2005WS, are loaded into the improvement-measures form in update mode.
					// That form is then shown modally.
					SAP2005ImprovementMeasures objMeasures = new SAP2005ImprovementMeasures();
					// load improvement measures form
					SAP2005WS objWS = new SAP2005WS();

					objWS.SAP2005ImprovementsWS = objMeasures.SelectSAP2005Improvements(PropertyCode);

					mLogs.WriteToLog("Converting data...");
					objWS.SAP2005DataReducedWS = objWS.SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(SAP2005DataReducedEdit);

					mLogs.WriteToLog("Loading form data...");
					FormRdSAP2005ImprovementMeasures frm = new FormRdSAP2005ImprovementMeasures();
					frm.LoadFormData(objWS, Lifespan.Core.Utilities.EditMode.Update);

					mLogs.WriteLogSectionHeader("Showing FormRdSAP2005ImprovementMeasures dialog...");
					frm.UpdateParentControl += new FormRdSAP2005ImprovementMeasures.UpdateHandler(eg.Invoke);
					frm.ShowDialog();
				}
				catch (Exception ex)
				{
					mLogs.WriteExceptionToLog(ex.ToString());
					Lifespan.Core.Utilities.HandleException("Unable to " + this.editmode.ToString() + " Improvement Measures.", ex);
				}

				mLogs.WriteLogSectionHeader("End of SAVE Button");
				// Reached after any successful save, even when opening the improvement dialog
				// failed, because the close call sits outside the try block.
				btnClose_Click(new object(), new EventArgs());
			}
			else
			{
				mLogs.WriteToLog("Save Data was False");
				mLogs.WriteLogSectionHeader("End of SAVE Button");
			}
		}

		private void btnClose_Click(object sender, System.EventArgs e)
		{
			mLogs.WriteToLog("Close button clicked.  Form closing.");
			// The form is hidden, not closed or disposed.
			this.Hide();
			// Mono ends ShowDialog on a dialog result, not on Hide; the form stays hidden either way.
			if (this.Modal)
				this.DialogResult = DialogResult.Cancel;
		}

		/// <summary>
		/// Menu items are refreshed first, so the flats item follows the new dwelling type. Houses
		/// and bungalows get built-form choices, default to 2 storeys only when the count is empty,
		/// and may choose internal or external dimensions. For them every block field is disabled
		/// and the numeric ones are set to "0". Flats and maisonettes get floor-position choices,
		/// default to 1 storey, are locked to internal dimensions, and re-enable the block fields
		/// without resetting their values. Any other type only clears the second list.
		/// </summary>
		private void DwellingType1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			EnableMenuItems();

			if (DwellingType1.Text == "House" || DwellingType1.Text == "Bungalow") {
				SAP2005General.FillListPA(ref DwellingType2, new string[] { "Detached", "Semi-Detached", "Mid-Terrace", "End-Terrace", "Enclosed Mid-Terrace", "Enclosed End-Terrace" });
				if (NoOfStoreys.Text == "") {
					NoOfStoreys.Text = "2";
				}

				SAP2005General.FillListPA(ref DimensionType, new string[] { "Internal", "External" });

				SAP2005General.MakeListNonSelectable(ref BlockCorridorType, "Not Applicable");
				BlockWallLength.Enabled = false;
				BlockWallLength.Text = "0";
				SAP2005General.EnableCB(ref BlockFloorLevel, false);
				BlockFloorLevel.Text = "0";
				SAP2005General.EnableCB(ref BlockNoOfStoreys, false);
				BlockNoOfStoreys.Text = "0";
				SAP2005General.MakeListNonSelectable(ref BlockFloorType, "Not Applicable");
			} else if (DwellingType1.Text == "Flat" || DwellingType1.Text == "Maisonette") {
				SAP2005General.FillListPA(ref DwellingType2, new string[] { "Ground-Floor", "Mid-Floor", "Top-Floor" });
				if (NoOfStoreys.Text == "") {
					NoOfStoreys.Text = "1";
				}

				SAP2005General.MakeListNonSelectable(ref DimensionType, "Internal");

				SAP2005General.FillListPA(ref BlockCorridorType, new string[] { "No Corridor", "Heated Corridor", "Unheated Corridor" });
				BlockWallLength.Enabled = true;
				SAP2005General.EnableCB(ref BlockFloorLevel, true);
				SAP2005General.EnableCB(ref BlockNoOfStoreys, true);
				SAP2005General.FillListPA(ref BlockFloorType, new string[] { "Above Heated Space", "Above Partially Heated Space", "Above Unheated Space", "Fully Exposed", "Ground Floor" });
			} else {
				SAP2005General.ClearList(ref DwellingType2);
			}
		}

		private void WallConstructionMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			FillWallInsulation(WallConstructionMain, WallInsulationMain);
		}

		/// <summary>
		/// Collapses the alternate wall panel when there is no alternate wall, by moving the roof
		/// panel up to that panel's top. The floor panel is then stacked under the roof panel in
		/// every case, so no gap is left. "Not Applicable" marks the construction list not
		/// applicable, while empty text clears it.
		/// </summary>
		private void WallLocationAlt_SelectedIndexChanged(object sender, System.EventArgs e)
		{

			if (WallLocationAlt.Text == "Not Applicable")
			{
				AltWallPanel.Visible = false;
				RoofPanel.Top = AltWallPanel.Top;
				SAP2005General.MakeListNA(ref WallConstructionAlt);
			}
			else if (WallLocationAlt.Text == "")
			{
				AltWallPanel.Visible = false;
				RoofPanel.Top = AltWallPanel.Top;
				SAP2005General.ClearList(ref WallConstructionAlt);
			}
			else
			{
				AltWallPanel.Visible = true;
				RoofPanel.Top = AltWallPanel.Top + AltWallPanel.Height;
				SAP2005General.FillListPA(ref WallConstructionAlt, new string[] {"Stone (Granite or Whin)", "Stone (Sandstone)", "Solid Brick", "Cavity", "Timber Frame", "System Build"});
			}

			FloorPanel.Top = RoofPanel.Top + RoofPanel.Height;

			// With cascading on, the construction change is passed straight on to the insulation
			// list rather than waiting for a selection event.
			if (fCascade)
			{
				WallConstructionAlt_SelectedIndexChanged(new object(), new EventArgs());
			}


			// Without an alternate wall, its area is disabled and set to "0", so an old area is
			// not kept.
			if (WallLocationAlt.Text == "Not Applicable" || WallLocationAlt.Text == "")
			{
				WallAreaAlt.Enabled = false;
				WallAreaAlt.Text = "0";
			}
			else
			{
				WallAreaAlt.Enabled = true;
			}
		}

		private void WallConstructionAlt_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			FillWallInsulation(WallConstructionAlt, WallInsulationAlt);
		}

		/// <summary>
		/// Roof access can be ticked only for slate or tile pitched roofs; every other construction
		/// unticks and disables it. Both pitched types share the joist and rafter list. Flat roofs
		/// get only flat-roof insulation. "Another Dwelling Above" marks the list not applicable,
		/// and anything else clears it.
		/// </summary>
		private void RoofConstructionMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (RoofConstructionMain.Text == "Pitched (Slates or Tiles)")
			{
				RoofAccessMain.Enabled = true;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {"None", "Between Joists", "Between Rafters", "Unknown"});
			}
			else if (RoofConstructionMain.Text == "Pitched (Thatched)")
			{
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {"None", "Between Joists", "Between Rafters", "Unknown"});
			}
			else if (RoofConstructionMain.Text == "Flat")
			{
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.FillListPA(ref RoofInsulationTypeMain, new string[] {"None", "Flat Roof Insulation", "Unknown"});
			}
			else if (RoofConstructionMain.Text == "Another Dwelling Above")
			{
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.MakeListNA(ref RoofInsulationTypeMain);
			}
			else
			{
				RoofAccessMain.Checked = false;
				RoofAccessMain.Enabled = false;
				SAP2005General.ClearList(ref RoofInsulationTypeMain);
			}

			if (fCascade)
			{
				RoofInsulationTypeMain_SelectedIndexChanged(new object(), new EventArgs());
			}
		}

		/// <summary>
		/// Thickness choices exist only for insulation between joists. Rafters and flat-roof
		/// insulation still ask for evidence, while None, Unknown and "Not Applicable" mark both
		/// thickness and evidence not applicable. The extra-insulation box is enabled for every
		/// type in that group except None. It is unticked and disabled for joists and for empty or
		/// unrecognised text.
		/// </summary>
		private void RoofInsulationTypeMain_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (RoofInsulationTypeMain.Text == "Between Joists")
			{
				SAP2005General.FillListPA(ref RoofInsulationThicknessMain, new string[] {"12mm", "25mm", "50mm", "75mm", "100mm", "150mm", "200mm", "250mm", "300mm", "Unknown"});
				SAP2005General.FillListPA(ref RoofInsulationEvidenceMain, new string[] {"Observed", "Documentary"});
				RoofInsulationExtraMain.Checked = false;
				RoofInsulationExtraMain.Enabled = false;
			}
			else if (RoofInsulationTypeMain.Text == "None" || RoofInsulationTypeMain.Text == "Between Rafters" || RoofInsulationTypeMain.Text == "Flat Roof Insulation" || RoofInsulationTypeMain.Text == "Unknown" || RoofInsulationTypeMain.Text == "Not Applicable")
			{
				SAP2005General.MakeListNA(ref RoofInsulationThicknessMain);
				if (RoofInsulationTypeMain.Text == "Between Rafters" || RoofInsulationTypeMain.Text == "Flat Roof Insulation")
				{
					SAP2005General.FillListPA(ref RoofInsulationEvidenceMain, new string[] {"Observed", "Documentary"});
				}
				else
				{
					SAP2005General.MakeListNA(ref RoofInsulationEvidenceMain);
				}

				if (RoofInsulationTypeMain.Text == "None")
				{
					RoofInsulationExtraMain.Checked = false;
					RoofInsulationExtraMain.Enabled = false;
				}
				else
				{
					RoofInsulationExtraMain.Enabled = true;
				}
			}
			else
			{
				SAP2005General.ClearList(ref RoofInsulationThicknessMain);
				SAP2005General.ClearList(ref RoofInsulationEvidenceMain);
				RoofInsulationExtraMain.Checked = false;
				RoofInsulationExtraMain.Enabled = false;
			}
		}

		#endregion
	}
}
