/*
 * Loads a saved carbon assessment into the form and keeps the improvement-measure grid in step
 * with the user's choices. Choosing an assessment name runs LoadAssessment, which reads the
 * definition row through P_CarbonInHomes_Def and restores the per-measure check boxes. It then
 * reads a results row through P_CarbonInHomes_Results, fills altazo from it and copies the totals
 * and per-measure figures into labels. The type and subset handlers switch between notional and
 * actual modes and refill lists; group check boxes cascade to the per-letter boxes, whose handlers
 * dim or enable that measure's row. Count and error clicks turn altazo's property-code lists into
 * PDF files and open them, and updateControl lets other threads update selected counts through the
 * UI thread.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using Lifespan.Custom_Controls;

namespace Lifespan
{
	public partial class FormRdSAP2009_ALTAZO : System.Windows.Forms.Form
	{
		#region Standard code
		/// <summary>
		/// Shows an assessment in two reads. The definition row sets project code, date, type,
		/// subset and selected measures, and only if it opens does the results read follow, with a
		/// filter that depends on the mode. Layout of both panels is suspended at the start and
		/// resumed at the end, so the many label updates lay out once. If AssessmentName is empty
		/// or the first read fails, the buttons keep their previous state.
		/// </summary>
		private void LoadAssessment()
		{
			SAP2005SqlInterface objSQL = new SAP2005SqlInterface();

			SqlDataReader dr   = null;
			string strSQL      = "";
			string strWhere    = "";
			// Starts as today but is replaced by the stored AssessmentDate when the definition row
			// opens; it later supplies the date in the current-values caption for an actual
			// dataset.
			DateTime dtDefault = System.DateTime.Today;

			SAP2005General.ShowHourglass(true);
            tlpHeader.SuspendLayout(); tlpImprovements.SuspendLayout();
			
			// Runs before the name check, so whatever it resets is reset even when no new row is
			// found.
			ClearImprovementValues();

			if (AssessmentName.Text != "")
			{
				strSQL = "P_CarbonInHomes_Def";
				strWhere = "AssessmentName = " + objSQL.sqlText(AssessmentName.Text);
				if (objSQL.sqlOpenDR(ref dr, strSQL, "", strWhere) == true)
				{
					btnDelete.Enabled = true;
					btnViewXL.Enabled  = true;
					btnViewPDF.Enabled = true;
					// The chart and reports buttons are set as opposites, so exactly one of them
					// is enabled after a definition row is read.
					btnViewChart.Enabled = Convert.ToString(dr["AssessmentType"]) != strAssessmentType_Actual;
					btnReports.Enabled   = Convert.ToString(dr["AssessmentType"]) == strAssessmentType_Actual;

					// Convert.ToInt16 throws OverflowException for a stored code outside -32768 to
					// 32767. intProjectCode is shared with the result filter below and with both
					// PDF folder names.
					intProjectCode  = Convert.ToInt16(dr["ProjectCode"]);
					dtDefault       = Convert.ToDateTime(dr["AssessmentDate"]);

					AssessmentDate.Value  = dtDefault;
					AssessmentType.Text   = Convert.ToString(dr["AssessmentType"]);

					SubsetType.Text       = Convert.ToString(dr["SubsetType"]);
					SubsetName.Text       = Convert.ToString(dr["SubsetName"]);

					// The bound is inclusive, so aPrefix needs NoOfImprovements + 1 entries, and
					// each prefix needs a "<prefix>_Selected" control in tlpImprovements. A
					// missing key makes the indexer return null, and the Checked assignment then
					// throws.
					for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
					{
						EnhancedCheckBox Selected = (EnhancedCheckBox)tlpImprovements.Controls[aPrefix[i] + "_Selected"];
						Selected.Checked = Convert.ToBoolean(dr[aPrefix[i] + "_Selected"]);
					}

					// The reader is closed here because the same dr variable is reused for the
					// results read.
					objSQL.sqlCloseDR(ref dr);

					// An empty type counts as notional, the same rule
					// AssessmentType_SelectedIndexChanged uses.
					bool boolNotional = AssessmentType.Text == strAssessmentType_Notional || AssessmentType.Text == "";
					strSQL = "P_CarbonInHomes_Results";
					// Notional results are filtered by project code alone. Actual results are also
					// filtered by dataset type, and the actual dataset by DatasetName too, e.g.
					// project 42 gives "ProjectCode = 42 AND DatasetType = ... AND DatasetName =
					// ...".
					if (boolNotional)
					{
						strWhere = "ProjectCode = " + intProjectCode;
					}
					else
					{
						if (DatasetType.Text == strDatasetType_Reference)
						{
							strWhere = "ProjectCode = " + intProjectCode + " AND " + 
								"DatasetType = " + objSQL.sqlText(strDatasetType_Reference);
						}
						else
						{
							strWhere = "ProjectCode = " + intProjectCode + " AND " + 
								"DatasetType = " + objSQL.sqlText(strDatasetType_Actual) + " AND " + 
								"DatasetName = " + objSQL.sqlText(DatasetName.Text);
						}
					}

					// Headers are adjusted before the results read, so they match the mode even
					// when no results row is found.
					AdjustColumnHeaders(boolNotional);
					if (objSQL.sqlOpenDR(ref dr, strSQL, "", strWhere) == true)
					{
						// fCalculated is set only here, once a results row exists.
						fCalculated       = true;
						btnViewXL.Enabled = true; 
						btnViewPDF.Enabled = true;
						btnViewChart.Enabled = AssessmentType.Text != strAssessmentType_Actual;
						btnReports.Enabled = AssessmentType.Text == strAssessmentType_Actual;

						// This fills altazo from the reader. Every altazo value read below depends on
						// this call coming first.
						CarbonInHomes_Results_Load(dr);

						if (boolNotional)
						{
							lblCurrentValues.Text   = "Current Values :";
							lblPotentialValues.Text = "Potential Values :";
							lblEnhancedValues.Text  = "Enhanced Values :";
						}
						else
						{
							if (DatasetType.Text == strDatasetType_Reference)
							{
								lblCurrentValues.Text   = "Current Values :";
								lblPotentialValues.Text = "Potential Values :";
								lblEnhancedValues.Text  = "Enhanced Values :";
							}
							else
							{
								// For an actual dataset the current column is dated by the
								// assessment date from the definition row, while potential and
								// enhanced use the dataset's own date from altazo, so the two
								// dates can differ.
								lblCurrentValues.Text   = "Reference Values at (" + dtDefault.ToShortDateString() + ") :";
								lblPotentialValues.Text = "Potential Values at (" + altazo.DatasetDate.ToShortDateString() + ") :";
								lblEnhancedValues.Text  = "Enhanced Values at (" + altazo.DatasetDate.ToShortDateString() + ") :";
							}
						}

						// The formats are culture-sensitive: under an English culture, N0 shows
						// 12345.6 as "12,346", N1 as "12,345.6" and N2 as "12,345.60".
						DatasetDate.Value       = altazo.DatasetDate;
						TotalCount.Text         = altazo.TotalCount.ToString("N0");
						if (altazo.ErrorCount == 0)
							ErrorCount.Text     = "0";
						else
							ErrorCount.Text     = altazo.ErrorCount.ToString("N0");

						Current_CO2emissions.Text    = altazo.Current_CO2emissions.ToString("N1");
						Current_EnergyCost.Text      = altazo.Current_EnergyCost.ToString("N0");
						Current_SAPvalue.Text        = altazo.Current_SAPvalue.ToString("N2");
						Current_EIvalue.Text         = altazo.Current_EIvalue.ToString("N2");
						Current_PrimaryEnergy.Text   = altazo.Current_PrimaryEnergy.ToString("N0");

						Potential_CO2emissions.Text  = altazo.Potential_CO2emissions.ToString("N1");
						// Reduction and saving labels append a suffix from GetCO2Percentage or
						// GetCostPercentage, always measured against the current totals rather
						// than the potential ones.
						Potential_CO2reduction.Text  = altazo.Potential_CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.Potential_CO2reduction);
						Potential_EnergyCost.Text    = altazo.Potential_EnergyCost.ToString("N0");
						Potential_CostSaving.Text    = altazo.Potential_CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.Potential_CostSaving);
						Potential_SAPchange.Text     = altazo.Potential_SAPchange.ToString("N2");
						Potential_SAPvalue.Text      = altazo.Potential_SAPvalue.ToString("N2");
						Potential_EIvalue.Text       = altazo.Potential_EIvalue.ToString("N2");
						Potential_EIchange.Text      = altazo.Potential_EIchange.ToString("N2");
						Potential_PrimaryEnergy.Text = altazo.Potential_PrimaryEnergy.ToString("N0");

						Enhanced_CO2emissions.Text   = altazo.Enhanced_CO2emissions.ToString("N1");
						Enhanced_CO2reduction.Text   = altazo.Enhanced_CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.Enhanced_CO2reduction);
						Enhanced_EnergyCost.Text     = altazo.Enhanced_EnergyCost.ToString("N0");
						Enhanced_CostSaving.Text     = altazo.Enhanced_CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.Enhanced_CostSaving);
						Enhanced_SAPchange.Text      = altazo.Enhanced_SAPchange.ToString("N2");
						Enhanced_SAPvalue.Text       = altazo.Enhanced_SAPvalue.ToString("N2");
						Enhanced_EIvalue.Text        = altazo.Enhanced_EIvalue.ToString("N2");
						Enhanced_EIchange.Text       = altazo.Enhanced_EIchange.ToString("N2");
						Enhanced_PrimaryEnergy.Text  = altazo.Enhanced_PrimaryEnergy.ToString("N0");

						// altazo.SelectedIndex picks which measure the per-measure properties below
						// refer to. It must be set before any of them is read.
						for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
						{
							altazo.SelectedIndex = i;
							// Measures with no affected dwellings are skipped, so their row keeps
							// whatever ClearImprovementValues left.
							if (altazo.AffectedCount > 0)
							{
								// As in the first loop, each lookup relies on a control named
								// prefix plus suffix; a missing one gives null, and the Text
								// assignment below then throws.
								Label AffectedCount       = (Label)tlpImprovements.Controls[aPrefix[i] + "_AffectedCount"];
								Label SelectedCount       = (Label)tlpImprovements.Controls[aPrefix[i] + "_SelectedCount"];
								Label CO2emissions        = (Label)tlpImprovements.Controls[aPrefix[i] + "_CO2emissions"];
								Label CO2reduction        = (Label)tlpImprovements.Controls[aPrefix[i] + "_CO2reduction"];
								Label EnergyCost          = (Label)tlpImprovements.Controls[aPrefix[i] + "_EnergyCost"];
								Label CostSaving          = (Label)tlpImprovements.Controls[aPrefix[i] + "_CostSaving"];
								Label SAPvalue            = (Label)tlpImprovements.Controls[aPrefix[i] + "_SAPvalue"];
								Label SAPchange           = (Label)tlpImprovements.Controls[aPrefix[i] + "_SAPchange"];
								Label EIvalue             = (Label)tlpImprovements.Controls[aPrefix[i] + "_EIvalue"];
								Label EIchange            = (Label)tlpImprovements.Controls[aPrefix[i] + "_EIchange"];
								Label PrimaryEnergy       = (Label)tlpImprovements.Controls[aPrefix[i] + "_PrimaryEnergy"];
								Label Payback             = (Label)tlpImprovements.Controls[aPrefix[i] + "_Payback"];
								Label IndicativeCost      = (Label)tlpImprovements.Controls[aPrefix[i] + "_IndicativeCost"];

								AffectedCount.Text        = altazo.AffectedCount.ToString("N0");
								// Selected count, indicative cost and payback are written only in
								// notional mode; in actual mode those labels keep their earlier
								// text.
								if (boolNotional)
								{
									SelectedCount.Text        = altazo.SelectedCount.ToString("N0");
								}
								CO2emissions.Text         = altazo.CO2emissions.ToString("N1");
								CO2reduction.Text         = altazo.CO2reduction.ToString("N1") + GetCO2Percentage(altazo.Current_CO2emissions, altazo.CO2reduction);
								EnergyCost.Text           = altazo.EnergyCost.ToString("N0");
								CostSaving.Text           = altazo.CostSaving.ToString("N0") + GetCostPercentage(altazo.Current_EnergyCost, altazo.CostSaving);
								SAPchange.Text            = altazo.SAPchange.ToString("N2");
								SAPvalue.Text             = altazo.SAPvalue.ToString("N2");
								EIvalue.Text              = altazo.EIvalue.ToString("N2");
								EIchange.Text             = altazo.EIchange.ToString("N2");
								PrimaryEnergy.Text        = altazo.PrimaryEnergy.ToString("N0");
								if (boolNotional)
								{
									IndicativeCost.Text       = altazo.IndicativeCost.ToString("N0");
									Payback.Text              = altazo.Payback.ToString("N1");
								}

								// The colour compares the formatted texts: "1,204" against "1,204"
								// gives blue, and "1,204" against "980" gives crimson. In actual
								// mode SelectedCount was not written above, so the comparison uses
								// its earlier text.
								if (SelectedCount.Text == AffectedCount.Text)
									SelectedCount.ForeColor = Color.Blue;
								else
									SelectedCount.ForeColor = Color.Crimson;
							}
						}

						// This close sits inside the success branch; the definition reader was
						// already closed before the results read.
						objSQL.sqlCloseDR(ref dr);
					}
				}
			}
			// ResumeLayout(true) performs the layout held back since the suspend at the top, on
			// every path that reaches the end of the method.
			tlpHeader.ResumeLayout(true); tlpImprovements.ResumeLayout(true);
			SAP2005General.ShowHourglass(false);
		}

		/// <summary>
		/// Every change of selected name reloads the whole form from the database.
		/// </summary>
		private void AssessmentName_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			LoadAssessment();
		}

		/// <summary>
		/// Switches the form between notional mode (an empty type included) and actual mode. Actual
		/// mode turns on the context menu, the reference calculation button and the dataset
		/// controls, and sets every group and per-measure check box checked and disabled, so no
		/// measure can be left out from the form. Notional mode hides the dataset controls and lets
		/// the user pick measures. Column headers are adjusted last, for the chosen mode.
		/// </summary>
		private void AssessmentType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SAP2005General.ShowHourglass(true);
			tlpHeader.SuspendLayout(); tlpImprovements.SuspendLayout();

			bool boolNotional = AssessmentType.Text == strAssessmentType_Notional || AssessmentType.Text == "";

			if (boolNotional)
				this.ContextMenuStrip = null;
			else
				this.ContextMenuStrip = cmMain;

			btnCalculateReference.Visible = !boolNotional;
			if (boolNotional)
			{
				btnCalculateNotional.Text = "&Calculate and Save Potential Dataset";
				SAP2005General.MakeListNonSelectable(ref DatasetType, strDatasetType_Notional);
			}
			else
			{
				btnCalculateNotional.Text = "&2. Calculate and Save Actual Dataset";
				SAP2005General.FillListPA(ref DatasetType, new string[] {strDatasetType_Reference, strDatasetType_Actual});
				// A blank dataset type defaults to the reference dataset after the list is
				// refilled with reference and actual.
				if (DatasetType.Text == "")
					DatasetType.Text = strDatasetType_Reference;
			}
			dlDataset.Visible   = !boolNotional;
			lblDatasetType.Visible  = !boolNotional;
			DatasetType.Visible = !boolNotional;

			SelectAllCostMeasures.Enabled    = boolNotional;
			SelectLowCostMeasures.Enabled    = boolNotional;
			SelectHigherCostMeasures.Enabled = boolNotional;
			SelectFurtherCostMeasures.Enabled = boolNotional;

			if (!boolNotional)
			{
				SelectAllCostMeasures.Checked    = true;
				SelectLowCostMeasures.Checked    = true;
				SelectHigherCostMeasures.Checked = true;
				SelectFurtherCostMeasures.Checked = true;
			}

			// The loop also sets each per-measure box directly, so their state does not depend on
			// the group boxes' handlers.
			for (int i = 0; i <= RdSAP2009.SAP2009Outputs.sCarbonInHomes_Results.NoOfImprovements; i++)
			{
				EnhancedCheckBox Selected = (EnhancedCheckBox)tlpImprovements.Controls[aPrefix[i] + "_Selected"];
				Selected.Enabled = boolNotional;
				if (!boolNotional)
					Selected.Checked = true;
			}

			AdjustColumnHeaders(boolNotional);
			tlpHeader.ResumeLayout(true); tlpImprovements.ResumeLayout(true);
			SAP2005General.ShowHourglass(false);
		}

		/// <summary>
		/// For "All Properties", "Selected Properties" or a blank choice, hides the name list and
		/// returns early. For district, estate, block or property type, it loads the matching name
		/// column, sorted by name, into SubsetName and shows it with the option as its caption,
		/// e.g. "Estate Name" lists EstateName from [Surveys - Estates].
		/// </summary>
		private void SubsetType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			SAP2005SqlInterface objSQL = new SAP2005SqlInterface();
			string strSQL = "";
			string strOption = SubsetType.Text;

			if(strOption == "All Properties" || strOption == "Selected Properties" || strOption == "") 
			{
                // The caption is reset to "District Name" before MakeListNA receives it, so the
                // hidden list keeps a default caption.
                lblSubsetName.Text = "District Name";
				SAP2005General.MakeListNA(ref SubsetName, ref lblSubsetName);
				lblSubsetName.Visible   = false;
				SubsetName.Visible  = false;
				return;
			}
			else if (strOption == "District Name")
			{
				strSQL = "SELECT DistrictName FROM [Surveys - Districts] ORDER BY DistrictName";
			}
			else if (strOption == "Estate Name")
			{
				strSQL = "SELECT EstateName FROM [Surveys - Estates] ORDER BY EstateName";
			}
			else if (strOption == "Block Name")
			{
				strSQL = "SELECT BlockName FROM [Surveys - Blocks] ORDER BY BlockName";
			}
			else if (strOption == "Property Type")
			{
				strSQL = "SELECT ArchetypeName FROM [Surveys - Archetypes] ORDER BY ArchetypeName";
			}

			lblSubsetName.Text = strOption;
			objSQL.FillListDB(ref SubsetName, strSQL, ref lblSubsetName);
			lblSubsetName.Visible   = true;
			SubsetName.Visible  = true;
		}

		/// <summary>
		/// Builds the name from the type, an optional subset part and the short assessment date.
		/// With SubsetType "Estate Name" and SubsetName "Estate 1" the result is "&lt;type&gt;,
		/// Estate 1, &lt;date&gt;", and with "All Properties" it is "&lt;type&gt;, All Properties,
		/// &lt;date&gt;". A named subset type with an empty SubsetName adds no middle part. Nothing
		/// happens when the type is empty.
		/// </summary>
		private void btnAssessmentName_Click(object sender, System.EventArgs e)
		{
			if (AssessmentType.Text != "")
			{
				//Make unique name
				AssessmentName.Text = AssessmentType.Text;
				if (SubsetType.Text != "" && 
					SubsetType.Text != "All Properties" && 
					SubsetType.Text != "Selected Properties" && 
					SubsetName.Text != "")
				{
					AssessmentName.Text = AssessmentName.Text + ", " + SubsetName.Text;
				}
				else 
					if (SubsetType.Text == "All Properties" || 
                        SubsetType.Text == "Selected Properties")
				{
					AssessmentName.Text = AssessmentName.Text + ", " + SubsetType.Text;
				}
				AssessmentName.Text = AssessmentName.Text + ", " + 
					AssessmentDate.Value.ToShortDateString();

				// For an actual assessment the dataset type is reset to reference.
				if (AssessmentType.Text == strAssessmentType_Actual)
				{
					DatasetType.Text = strDatasetType_Reference;
				}
			}
		}
		/// <summary>
		/// Enables or dims the fifteen labels of one measure's row, from letter and description to
		/// payback and indicative cost, to match its Selected box; their text is left unchanged.
		/// Every "&lt;letter&gt;_&lt;suffix&gt;" control must exist, because a missing one yields
		/// null and its Enabled assignment throws.
		/// </summary>
		private void EnableImprovementMeasure(string strLetter)
		{
			CheckBox Selected = (CheckBox)tlpImprovements.Controls[strLetter + "_Selected"];
			Label Label;
			bool boolSelected = Selected.Checked;

			Label = (Label)tlpImprovements.Controls[strLetter + "_Letter"];				Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_Measure"];			Label.Enabled = boolSelected;
            Label = (Label)tlpImprovements.Controls[strLetter + "_AffectedCount"];		Label.Enabled = boolSelected;
            Label = (Label)tlpImprovements.Controls[strLetter + "_SelectedCount"];		Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_CO2emissions"];		Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_CO2reduction"];		Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_EnergyCost"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_CostSaving"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_SAPvalue"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_SAPchange"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_EIvalue"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_EIchange"];			Label.Enabled = boolSelected;
			Label = (Label)tlpImprovements.Controls[strLetter + "_PrimaryEnergy"];		Label.Enabled = boolSelected;
            Label = (Label)tlpImprovements.Controls[strLetter + "_Payback"];            Label.Enabled = boolSelected;
            Label = (Label)tlpImprovements.Controls[strLetter + "_IndicativeCost"];     Label.Enabled = boolSelected;
		}

		/// <summary>
		/// Copies the state to the three group boxes. A CheckBox raises CheckedChanged only when
		/// its value changes, so a group box already in that state raises no event.
		/// </summary>
		private void SelectAllCostMeasures_CheckedChanged(object sender, System.EventArgs e)
		{
			SelectLowCostMeasures.Checked    = SelectAllCostMeasures.Checked;
			SelectHigherCostMeasures.Checked = SelectAllCostMeasures.Checked;
			SelectFurtherCostMeasures.Checked = SelectAllCostMeasures.Checked;
		}

		private void SelectLowCostMeasures_CheckedChanged(object sender, System.EventArgs e)
		{
			A_Selected.Checked = SelectLowCostMeasures.Checked;
			B_Selected.Checked = SelectLowCostMeasures.Checked;
			C_Selected.Checked = SelectLowCostMeasures.Checked;
			D_Selected.Checked = SelectLowCostMeasures.Checked;
			E_Selected.Checked = SelectLowCostMeasures.Checked;
			F_Selected.Checked = SelectLowCostMeasures.Checked;
			G_Selected.Checked = SelectLowCostMeasures.Checked;
			H_Selected.Checked = SelectLowCostMeasures.Checked;
		}
		private void SelectHigherCostMeasures_CheckedChanged(object sender, System.EventArgs e)
		{
			I_Selected.Checked = SelectHigherCostMeasures.Checked;
			J_Selected.Checked = SelectHigherCostMeasures.Checked;
			K_Selected.Checked = SelectHigherCostMeasures.Checked;
			L_Selected.Checked = SelectHigherCostMeasures.Checked;
			M_Selected.Checked = SelectHigherCostMeasures.Checked;
		}

		private void SelectFurtherCostMeasures_CheckedChanged(object sender, System.EventArgs e)
		{
            N_Selected.Checked = SelectFurtherCostMeasures.Checked;
            O_Selected.Checked = SelectFurtherCostMeasures.Checked;
            P_Selected.Checked = SelectFurtherCostMeasures.Checked;
            Q_Selected.Checked = SelectFurtherCostMeasures.Checked;
            R_Selected.Checked = SelectFurtherCostMeasures.Checked;
            S_Selected.Checked = SelectFurtherCostMeasures.Checked;
            T_Selected.Checked = SelectFurtherCostMeasures.Checked;
            U_Selected.Checked = SelectFurtherCostMeasures.Checked;
            V_Selected.Checked = SelectFurtherCostMeasures.Checked;
		}

		/// <summary>
		/// Each per-letter handler passes its own letter, which must match the prefix of its row's
		/// controls.
		/// </summary>
		private void A_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("A");
		}

		private void B_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("B");
		}

		private void C_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("C");
		}

		private void D_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("D");
		}

		private void E_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("E");
		}

		private void F_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("F");
		}

		private void G_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("G");
		}

		private void H_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("H");
		}

		private void I_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("I");
		}

		private void J_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("J");
		}

		private void K_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("K");
		}

		private void L_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("L");
		}

		private void M_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("M");
		}

		private void N_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("N");
		}

		private void O_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("O");
		}

		private void P_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("P");
		}

		private void Q_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("Q");
		}

		private void R_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("R");
		}

		private void S_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("S");
		}

		private void T_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("T");
		}

		private void U_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("U");
		}

		private void V_Selected_CheckedChanged(object sender, System.EventArgs e)
		{
			EnableImprovementMeasure("V");
		}

		/// <summary>
		/// Writes a property-list PDF for one measure and opens it. The file goes to
		/// "&lt;application path&gt;RdSAP2009Outputs\CiHA_&lt;project
		/// code&gt;\CiHA_PropertyList&lt;letter&gt;.pdf", so project 42 and letter C give
		/// "...\CiHA_42\CiHA_PropertyListC.pdf", and the same name is used each time that letter is
		/// viewed. Process.Start with a file path opens it with the program registered for .pdf.
		/// </summary>
		private void ViewDwellingsAffected(string strLetter, string strMeasure, string strAffectedPropertyCodes, string strSelectedPropertyCodes)
		{
            RdSAP2009.SAP2009Outputs objOutputs = new RdSAP2009.SAP2009Outputs();
            objGeneral.ShowHourglass(true);

            //Construct final folder structure
            string strFolder = objGeneral.GetApplicationPath() + strOutputDir;
            // CreateFolder is called twice: first for strOutputDir under the application path,
            // then for the per-project folder the file is written to.
            objGeneral.CreateFolder(strFolder);

            string strFolderName = "CiHA_" + intProjectCode;
            strFolder = objGeneral.GetApplicationPath() + "RdSAP2009Outputs\\" + strFolderName;
            objGeneral.CreateFolder(strFolder);

            string strFilename = "CiHA_PropertyList" + strLetter + ".pdf";
			string strFile = strFolder + "\\" + strFilename;
            // In actual mode the selected codes are blanked here, after the caller passed them, so
            // SaveALTAZO receives only affected codes and no Count handler needs to apply this
            // rule itself.
            if (AssessmentType.Text == strAssessmentType_Actual)
                strSelectedPropertyCodes = "";
            objOutputs.SaveALTAZO(strFile, RdSAP2009.SAP2009Outputs.sapOutputType.altazoOutputType_PropertyList, "Improvement Measure " + strLetter + " (" + strMeasure + ")", strAffectedPropertyCodes, strSelectedPropertyCodes);
			System.Diagnostics.Process.Start(strFile);

            objGeneral.ShowHourglass(false);
		}
		/// <summary>
		/// Does nothing unless the loaded results have at least one error. Otherwise it writes
		/// "CiHA_ErrorList.pdf", titled "Dwellings with Calculation Errors", into the same
		/// per-project folder as the property lists and opens it.
		/// </summary>
		private void ErrorCount_Click(object sender, System.EventArgs e)
		{
            RdSAP2009.SAP2009Outputs objOutputs = new RdSAP2009.SAP2009Outputs();
            if (altazo.ErrorCount > 0)
            {
                objGeneral.ShowHourglass(true);

                //Construct final folder structure
                string strFolder = objGeneral.GetApplicationPath() + strOutputDir;
                objGeneral.CreateFolder(strFolder);

                string strFolderName = "CiHA_" + intProjectCode;
                strFolder = objGeneral.GetApplicationPath() + "RdSAP2009Outputs\\" + strFolderName;
                objGeneral.CreateFolder(strFolder);

                string strFilename = "CiHA_ErrorList.pdf";
                string strFile = strFolder + "\\" + strFilename;
                objOutputs.SaveALTAZO(strFile, RdSAP2009.SAP2009Outputs.sapOutputType.altazoOutputType_ErrorList, "Dwellings with Calculation Errors", altazo.ErrorPropertyCodes);
                System.Diagnostics.Process.Start(strFile);

                objGeneral.ShowHourglass(false);
            }
		}

		/// <summary>
		/// Each count handler passes its own letter, measure caption and altazo code lists. Letter and
		/// lists must belong to the same measure, or the PDF title will not match its contents.
		/// </summary>
		private void A_Count_Click(object sender, System.EventArgs e)
		{
			// The code lists come from altazo as filled by the last LoadAssessment that found a
			// results row.
			ViewDwellingsAffected("A", A_Measure.Text, altazo.A_AffectedPropertyCodes, altazo.A_SelectedPropertyCodes);
		}

		private void B_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("B", B_Measure.Text, altazo.B_AffectedPropertyCodes, altazo.B_SelectedPropertyCodes);
		}

		private void C_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("C", C_Measure.Text, altazo.C_AffectedPropertyCodes, altazo.C_SelectedPropertyCodes);
		}

		private void D_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("D", D_Measure.Text, altazo.D_AffectedPropertyCodes, altazo.D_SelectedPropertyCodes);
		}

		private void E_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("E", E_Measure.Text, altazo.E_AffectedPropertyCodes, altazo.E_SelectedPropertyCodes);
		}

		private void F_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("F", F_Measure.Text, altazo.F_AffectedPropertyCodes, altazo.F_SelectedPropertyCodes);
		}

		private void G_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("G", G_Measure.Text, altazo.G_AffectedPropertyCodes, altazo.G_SelectedPropertyCodes);
		}

		private void H_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("H", H_Measure.Text, altazo.H_AffectedPropertyCodes, altazo.H_SelectedPropertyCodes);
		}

		private void I_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("I", I_Measure.Text, altazo.I_AffectedPropertyCodes, altazo.I_SelectedPropertyCodes);
		}

		private void J_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("J", J_Measure.Text, altazo.J_AffectedPropertyCodes, altazo.J_SelectedPropertyCodes);
		}

		private void K_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("K", K_Measure.Text, altazo.K_AffectedPropertyCodes, altazo.K_SelectedPropertyCodes);
		}

		private void L_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("L", L_Measure.Text, altazo.L_AffectedPropertyCodes, altazo.L_SelectedPropertyCodes);
		}

		private void M_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("M", M_Measure.Text, altazo.M_AffectedPropertyCodes, altazo.M_SelectedPropertyCodes);
		}

		private void N_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("N", N_Measure.Text, altazo.N_AffectedPropertyCodes, altazo.N_SelectedPropertyCodes);
		}

		private void O_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("O", O_Measure.Text, altazo.O_AffectedPropertyCodes, altazo.O_SelectedPropertyCodes);
		}

		private void P_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("P", P_Measure.Text, altazo.P_AffectedPropertyCodes, altazo.P_SelectedPropertyCodes);
		}

		private void Q_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("Q", Q_Measure.Text, altazo.Q_AffectedPropertyCodes, altazo.Q_SelectedPropertyCodes);
		}

		private void R_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("R", R_Measure.Text, altazo.R_AffectedPropertyCodes, altazo.R_SelectedPropertyCodes);
		}

		private void S_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("S", S_Measure.Text, altazo.S_AffectedPropertyCodes, altazo.S_SelectedPropertyCodes);
		}

		private void T_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("T", T_Measure.Text, altazo.T_AffectedPropertyCodes, altazo.T_SelectedPropertyCodes);
		}

		private void U_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("U", U_Measure.Text, altazo.U_AffectedPropertyCodes, altazo.U_SelectedPropertyCodes);
		}

		private void V_Count_Click(object sender, System.EventArgs e)
		{
			ViewDwellingsAffected("V", V_Measure.Text, altazo.V_AffectedPropertyCodes, altazo.V_SelectedPropertyCodes);
		}
		#endregion

		#region Threaded version of controls worker method used on multi-threaded server... kept separate from desktop version.
        /// <summary>
        /// Can be called from any thread. Off the UI thread, Invoke runs this same method on the
        /// form's thread through the updateCall delegate and blocks the caller until it returns.
        /// There InvokeRequired is false, so the call falls through to UpdateDwellingsSelected. The
        /// argument array must list the three parameters in this order.
        /// </summary>
        public void updateControl(string strLetter, int intSelectedCount, string strSelectedPropertyCodes)
        {
            // InvokeRequired required compares the thread ID of the calling thread to the thread ID of the creating thread. 
            // If these threads are different, it returns true.
            if (this.InvokeRequired)
            {
                updateCall Call = new updateCall(updateControl);
                this.Invoke(Call, new object[] {strLetter, intSelectedCount, strSelectedPropertyCodes});
            }
            else
            {
                UpdateDwellingsSelected(strLetter, intSelectedCount, strSelectedPropertyCodes);
            }
        }
		#endregion
	}
}
