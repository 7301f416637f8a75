/*
 * Collects and checks the settings of a carbon improvement assessment over a chosen set of
 * dwellings, builds the SQL that selects their RdSAP data rows, and loads stored results and
 * indicative costs into two in-memory structures. Each of the up to 22 improvement measures is
 * identified by a letter from aPrefix, and that letter is used both in database column names and
 * in the names of the controls in tlpImprovements. Both altazo and altazoIC work like cursors:
 * SelectedIndex picks a measure slot, and the per-measure properties set afterwards go into that
 * slot. Loading the form calls NewAssessment. ValidateData, ClearImprovementValues,
 * AdjustColumnHeaders and GetCalculationSQL each read or write form controls directly.
 */
namespace Lifespan
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Data.SqlClient;
	using System.Windows.Forms;
	using Lifespan.Core;
	using Lifespan.Custom_Controls;
	using RdSAP2009;
	using static RdSAP2009.SAP2009Outputs;

	public partial class FormRdSAP2009_ALTAZO : Form
	{
		/// <summary>
		/// Used here only to show the blocking messages raised by ValidateData.
		/// </summary>
		private SAP2009General objGeneral = new SAP2009General();
		private RdSAP2009Calculations objSAP = new RdSAP2009Calculations();
		/// <summary>
		/// Holds one assessment's results. The per-measure properties have no index of their own,
		/// so SelectedIndex must be set before they are read or written.
		/// </summary>
		private sCarbonInHomes_Results altazo = new sCarbonInHomes_Results();
		/// <summary>
		/// Per-measure cost and unit, indexed the same way as altazo through SelectedIndex.
		/// </summary>
		private sCarbonInHomes_IndicativeCosts altazoIC = new sCarbonInHomes_IndicativeCosts();

		/// <summary>
		/// Maps a measure index to its letter, which becomes the prefix of column and control
		/// names. For example, index 2 gives "C", so the code reads column "C_CO2emissions" and
		/// finds the label named "C_CO2emissions". Loops run up to NoOfImprovements inclusive, so
		/// that constant must not exceed 21, or aPrefix[i] throws IndexOutOfRangeException.
		/// </summary>
		private string[] aPrefix =
		{
			"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V"
		};

		/// <summary>
		/// A single pipe character, in the char array form that String.Split accepts.
		/// </summary>
		private char[] aSeparator = "|".ToCharArray();

	    /// <summary>
	    /// Registers the handlers after the designer has built the controls. Both help routes open
	    /// the same topic.
	    /// </summary>
	    public FormRdSAP2009_ALTAZO()
		{
			// Must run before anything else, because every handler and method here reaches into
			// the designer-created controls.
			this.InitializeComponent();

			this.Load += new EventHandler(this.Form_Load);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.Form_HelpRequested);
			this.HelpButtonClicked += new System.ComponentModel.CancelEventHandler(this.Form_HelpButtonClicked);
		}

		/// <summary>
		/// Copies one saved result row into altazo: dataset details, then current, potential and
		/// enhanced totals (plain, "D" and "M2" forms), then the per-measure values for all 22
		/// letters. The reader must already be positioned on a row.
		/// </summary>
		private void CarbonInHomes_Results_Load(SqlDataReader dr)
		{
			// (1)
			this.altazo.ProjectCode = Convert.ToInt16(dr["ProjectCode"]);
			this.altazo.DatasetType = Convert.ToString(dr["DatasetType"]);
			this.altazo.DatasetName = Convert.ToString(dr["DatasetName"]);
			this.altazo.DatasetDate = Convert.ToDateTime(dr["DatasetDate"]);
			this.altazo.TotalCount = Convert.ToInt16(dr["TotalCount"]);
			this.altazo.TotalPropertyCodes = Convert.ToString(dr["TotalPropertyCodes"]);
			this.altazo.ErrorCount = Convert.ToInt16(dr["ErrorCount"]);
			this.altazo.ErrorPropertyCodes = Convert.ToString(dr["ErrorPropertyCodes"]);

			// (2)
			this.altazo.CO2emissionsHeating = Convert.ToDouble(dr["CO2emissionsHeating"]);
			this.altazo.CO2emissionsWater = Convert.ToDouble(dr["CO2emissionsWater"]);
			this.altazo.CO2emissionsCooling = Convert.ToDouble(dr["CO2emissionsCooling"]);
			this.altazo.CO2emissionsLighting = Convert.ToDouble(dr["CO2emissionsLighting"]);
			this.altazo.EnergyCostHeating = Convert.ToDouble(dr["EnergyCostHeating"]);
			this.altazo.EnergyCostWater = Convert.ToDouble(dr["EnergyCostWater"]);
			this.altazo.EnergyCostCooling = Convert.ToDouble(dr["EnergyCostCooling"]);
			this.altazo.EnergyCostLighting = Convert.ToDouble(dr["EnergyCostLighting"]);
			this.altazo.PrimaryEnergyHeating = Convert.ToDouble(dr["PrimaryEnergyHeating"]);
			this.altazo.PrimaryEnergyWater = Convert.ToDouble(dr["PrimaryEnergyWater"]);
			this.altazo.PrimaryEnergyCooling = Convert.ToDouble(dr["PrimaryEnergyCooling"]);
			this.altazo.PrimaryEnergyLighting = Convert.ToDouble(dr["PrimaryEnergyLighting"]);

			// (3)
			this.altazo.CO2emissionsHeatingD = Convert.ToDouble(dr["CO2emissionsHeatingD"]);
			this.altazo.CO2emissionsWaterD = Convert.ToDouble(dr["CO2emissionsWaterD"]);
			this.altazo.CO2emissionsCoolingD = Convert.ToDouble(dr["CO2emissionsCoolingD"]);
			this.altazo.CO2emissionsLightingD = Convert.ToDouble(dr["CO2emissionsLightingD"]);
			this.altazo.EnergyCostHeatingD = Convert.ToDouble(dr["EnergyCostHeatingD"]);
			this.altazo.EnergyCostWaterD = Convert.ToDouble(dr["EnergyCostWaterD"]);
			this.altazo.EnergyCostCoolingD = Convert.ToDouble(dr["EnergyCostCoolingD"]);
			this.altazo.EnergyCostLightingD = Convert.ToDouble(dr["EnergyCostLightingD"]);
			this.altazo.PrimaryEnergyHeatingD = Convert.ToDouble(dr["PrimaryEnergyHeatingD"]);
			this.altazo.PrimaryEnergyWaterD = Convert.ToDouble(dr["PrimaryEnergyWaterD"]);
			this.altazo.PrimaryEnergyCoolingD = Convert.ToDouble(dr["PrimaryEnergyCoolingD"]);
			this.altazo.PrimaryEnergyLightingD = Convert.ToDouble(dr["PrimaryEnergyLightingD"]);

			// (4)
			this.altazo.CO2emissionsHeatingM2 = Convert.ToDouble(dr["CO2emissionsHeatingM2"]);
			this.altazo.CO2emissionsWaterM2 = Convert.ToDouble(dr["CO2emissionsWaterM2"]);
			this.altazo.CO2emissionsCoolingM2 = Convert.ToDouble(dr["CO2emissionsCoolingM2"]);
			this.altazo.CO2emissionsLightingM2 = Convert.ToDouble(dr["CO2emissionsLightingM2"]);
			this.altazo.EnergyCostHeatingM2 = Convert.ToDouble(dr["EnergyCostHeatingM2"]);
			this.altazo.EnergyCostWaterM2 = Convert.ToDouble(dr["EnergyCostWaterM2"]);
			this.altazo.EnergyCostCoolingM2 = Convert.ToDouble(dr["EnergyCostCoolingM2"]);
			this.altazo.EnergyCostLightingM2 = Convert.ToDouble(dr["EnergyCostLightingM2"]);
			this.altazo.PrimaryEnergyHeatingM2 = Convert.ToDouble(dr["PrimaryEnergyHeatingM2"]);
			this.altazo.PrimaryEnergyWaterM2 = Convert.ToDouble(dr["PrimaryEnergyWaterM2"]);
			this.altazo.PrimaryEnergyCoolingM2 = Convert.ToDouble(dr["PrimaryEnergyCoolingM2"]);
			this.altazo.PrimaryEnergyLightingM2 = Convert.ToDouble(dr["PrimaryEnergyLightingM2"]);

			// (5)
			this.altazo.Current_CO2emissions = Convert.ToDouble(dr["Current_CO2emissions"]);
			this.altazo.Current_EnergyCost = Convert.ToDouble(dr["Current_EnergyCost"]);
			this.altazo.Current_SAPvalue = Convert.ToDouble(dr["Current_SAPvalue"]);
			this.altazo.Current_SAPrating = Convert.ToInt16(dr["Current_SAPrating"]);
			this.altazo.Current_SAPband = Convert.ToString(dr["Current_SAPband"]);
			this.altazo.Current_EIvalue = Convert.ToDouble(dr["Current_EIvalue"]);
			this.altazo.Current_EIrating = Convert.ToInt16(dr["Current_EIrating"]);
			this.altazo.Current_EIband = Convert.ToString(dr["Current_EIband"]);
			this.altazo.Current_PrimaryEnergy = Convert.ToDouble(dr["Current_PrimaryEnergy"]);

			// (6)
			this.altazo.Current_CO2emissionsM2 = Convert.ToDouble(dr["Current_CO2emissionsM2"]);
			this.altazo.Current_EnergyCostM2 = Convert.ToDouble(dr["Current_EnergyCostM2"]);
			this.altazo.Current_PrimaryEnergyM2 = Convert.ToDouble(dr["Current_PrimaryEnergyM2"]);

			// (7)
			this.altazo.Current_CO2emissionsD = Convert.ToDouble(dr["Current_CO2emissionsD"]);
			this.altazo.Current_EnergyCostD = Convert.ToDouble(dr["Current_EnergyCostD"]);
			this.altazo.Current_PrimaryEnergyD = Convert.ToDouble(dr["Current_PrimaryEnergyD"]);

			// (8)
			this.altazo.Potential_CO2emissions = Convert.ToDouble(dr["Potential_CO2emissions"]);
			this.altazo.Potential_CO2reduction = Convert.ToDouble(dr["Potential_CO2reduction"]);
			this.altazo.Potential_EnergyCost = Convert.ToDouble(dr["Potential_EnergyCost"]);
			this.altazo.Potential_CostSaving = Convert.ToDouble(dr["Potential_CostSaving"]);
			this.altazo.Potential_SAPvalue = Convert.ToDouble(dr["Potential_SAPvalue"]);
			this.altazo.Potential_SAPrating = Convert.ToInt16(dr["Potential_SAPrating"]);
			this.altazo.Potential_SAPband = Convert.ToString(dr["Potential_SAPband"]);
			this.altazo.Potential_SAPchange = Convert.ToDouble(dr["Potential_SAPchange"]);
			this.altazo.Potential_EIvalue = Convert.ToDouble(dr["Potential_EIvalue"]);
			this.altazo.Potential_EIrating = Convert.ToInt16(dr["Potential_EIrating"]);
			this.altazo.Potential_EIband = Convert.ToString(dr["Potential_EIband"]);
			this.altazo.Potential_EIchange = Convert.ToDouble(dr["Potential_EIchange"]);
			this.altazo.Potential_PrimaryEnergy = Convert.ToDouble(dr["Potential_PrimaryEnergy"]);
			this.altazo.Potential_PEreduction = Convert.ToDouble(dr["Potential_PEreduction"]);

			// (9)
			this.altazo.Potential_CO2emissionsM2 = Convert.ToDouble(dr["Potential_CO2emissionsM2"]);
			this.altazo.Potential_EnergyCostM2 = Convert.ToDouble(dr["Potential_EnergyCostM2"]);
			this.altazo.Potential_PrimaryEnergyM2 = Convert.ToDouble(dr["Potential_PrimaryEnergyM2"]);
			this.altazo.Potential_CO2reductionM2 = Convert.ToDouble(dr["Potential_CO2reductionM2"]);
			this.altazo.Potential_CostSavingM2 = Convert.ToDouble(dr["Potential_CostSavingM2"]);
			this.altazo.Potential_PEreductionM2 = Convert.ToDouble(dr["Potential_PEreductionM2"]);

			// (10)
			this.altazo.Potential_CO2emissionsD = Convert.ToDouble(dr["Potential_CO2emissionsD"]);
			this.altazo.Potential_EnergyCostD = Convert.ToDouble(dr["Potential_EnergyCostD"]);
			this.altazo.Potential_PrimaryEnergyD = Convert.ToDouble(dr["Potential_PrimaryEnergyD"]);
			this.altazo.Potential_CO2reductionD = Convert.ToDouble(dr["Potential_CO2reductionD"]);
			this.altazo.Potential_CostSavingD = Convert.ToDouble(dr["Potential_CostSavingD"]);
			this.altazo.Potential_PEreductionD = Convert.ToDouble(dr["Potential_PEreductionD"]);

			// (11)
			this.altazo.Enhanced_CO2emissions = Convert.ToDouble(dr["Enhanced_CO2emissions"]);
			this.altazo.Enhanced_CO2reduction = Convert.ToDouble(dr["Enhanced_CO2reduction"]);
			this.altazo.Enhanced_EnergyCost = Convert.ToDouble(dr["Enhanced_EnergyCost"]);
			this.altazo.Enhanced_CostSaving = Convert.ToDouble(dr["Enhanced_CostSaving"]);
			this.altazo.Enhanced_SAPvalue = Convert.ToDouble(dr["Enhanced_SAPvalue"]);
			this.altazo.Enhanced_SAPrating = Convert.ToInt16(dr["Enhanced_SAPrating"]);
			this.altazo.Enhanced_SAPband = Convert.ToString(dr["Enhanced_SAPband"]);
			this.altazo.Enhanced_SAPchange = Convert.ToDouble(dr["Enhanced_SAPchange"]);
			this.altazo.Enhanced_EIvalue = Convert.ToDouble(dr["Enhanced_EIvalue"]);
			this.altazo.Enhanced_EIrating = Convert.ToInt16(dr["Enhanced_EIrating"]);
			this.altazo.Enhanced_EIband = Convert.ToString(dr["Enhanced_EIband"]);
			this.altazo.Enhanced_EIchange = Convert.ToDouble(dr["Enhanced_EIchange"]);
			this.altazo.Enhanced_PrimaryEnergy = Convert.ToDouble(dr["Enhanced_PrimaryEnergy"]);
			this.altazo.Enhanced_PEreduction = Convert.ToDouble(dr["Enhanced_PEreduction"]);

			// (12)
			this.altazo.Enhanced_CO2emissionsM2 = Convert.ToDouble(dr["Enhanced_CO2emissionsM2"]);
			this.altazo.Enhanced_EnergyCostM2 = Convert.ToDouble(dr["Enhanced_EnergyCostM2"]);
			this.altazo.Enhanced_PrimaryEnergyM2 = Convert.ToDouble(dr["Enhanced_PrimaryEnergyM2"]);
			this.altazo.Enhanced_CO2reductionM2 = Convert.ToDouble(dr["Enhanced_CO2reductionM2"]);
			this.altazo.Enhanced_CostSavingM2 = Convert.ToDouble(dr["Enhanced_CostSavingM2"]);
			this.altazo.Enhanced_PEreductionM2 = Convert.ToDouble(dr["Enhanced_PEreductionM2"]);

			// (13)
			this.altazo.Enhanced_CO2emissionsD = Convert.ToDouble(dr["Enhanced_CO2emissionsD"]);
			this.altazo.Enhanced_EnergyCostD = Convert.ToDouble(dr["Enhanced_EnergyCostD"]);
			this.altazo.Enhanced_PrimaryEnergyD = Convert.ToDouble(dr["Enhanced_PrimaryEnergyD"]);
			this.altazo.Enhanced_CO2reductionD = Convert.ToDouble(dr["Enhanced_CO2reductionD"]);
			this.altazo.Enhanced_CostSavingD = Convert.ToDouble(dr["Enhanced_CostSavingD"]);
			this.altazo.Enhanced_PEreductionD = Convert.ToDouble(dr["Enhanced_PEreductionD"]);

			// For each measure, SelectedIndex is moved first, and the 32 prefixed columns are then
			// stored in that slot. For example, i = 0 reads "A_AffectedCount" through
			// "A_PEreductionD", and i = 21 reads the "V_" columns. A row lacking any one of these
			// columns stops the whole load with an exception.
			for (int i = 0; i <= sCarbonInHomes_Results.NoOfImprovements; i++)
			{
				// Must come before the setters below, or the values would overwrite whichever slot
				// was selected last.
				this.altazo.SelectedIndex = i;

				// Counts go to Int16, while the matching property-code lists are kept as plain
				// strings.
				this.altazo.AffectedCount = Convert.ToInt16(dr[aPrefix[i] + "_AffectedCount"]);
				this.altazo.SelectedCount = Convert.ToInt16(dr[aPrefix[i] + "_SelectedCount"]);
				this.altazo.AffectedPropertyCodes = Convert.ToString(dr[aPrefix[i] + "_AffectedPropertyCodes"]);
				this.altazo.SelectedPropertyCodes = Convert.ToString(dr[aPrefix[i] + "_SelectedPropertyCodes"]);

				this.altazo.CO2emissions = Convert.ToDouble(dr[aPrefix[i] + "_CO2emissions"]);
				this.altazo.CO2reduction = Convert.ToDouble(dr[aPrefix[i] + "_CO2reduction"]);
				this.altazo.EnergyCost = Convert.ToDouble(dr[aPrefix[i] + "_EnergyCost"]);
				this.altazo.CostSaving = Convert.ToDouble(dr[aPrefix[i] + "_CostSaving"]);
				this.altazo.SAPvalue = Convert.ToDouble(dr[aPrefix[i] + "_SAPvalue"]);
				this.altazo.SAPrating = Convert.ToInt16(dr[aPrefix[i] + "_SAPrating"]);
				this.altazo.SAPband = Convert.ToString(dr[aPrefix[i] + "_SAPband"]);
				this.altazo.SAPchange = Convert.ToDouble(dr[aPrefix[i] + "_SAPchange"]);
				this.altazo.EIvalue = Convert.ToDouble(dr[aPrefix[i] + "_EIvalue"]);
				this.altazo.EIrating = Convert.ToInt16(dr[aPrefix[i] + "_EIrating"]);
				this.altazo.EIband = Convert.ToString(dr[aPrefix[i] + "_EIband"]);
				this.altazo.EIchange = Convert.ToDouble(dr[aPrefix[i] + "_EIchange"]);
				this.altazo.IndicativeCost = Convert.ToDouble(dr[aPrefix[i] + "_IndicativeCost"]);
				this.altazo.Payback = Convert.ToDouble(dr[aPrefix[i] + "_Payback"]);
				this.altazo.PrimaryEnergy = Convert.ToDouble(dr[aPrefix[i] + "_PrimaryEnergy"]);
				this.altazo.PEreduction = Convert.ToDouble(dr[aPrefix[i] + "_PEreduction"]);

				this.altazo.CO2emissionsM2 = Convert.ToDouble(dr[aPrefix[i] + "_CO2emissionsM2"]);
				this.altazo.EnergyCostM2 = Convert.ToDouble(dr[aPrefix[i] + "_EnergyCostM2"]);
				this.altazo.PrimaryEnergyM2 = Convert.ToDouble(dr[aPrefix[i] + "_PrimaryEnergyM2"]);
				this.altazo.CO2reductionM2 = Convert.ToDouble(dr[aPrefix[i] + "_CO2reductionM2"]);
				this.altazo.CostSavingM2 = Convert.ToDouble(dr[aPrefix[i] + "_CostSavingM2"]);
				this.altazo.PEreductionM2 = Convert.ToDouble(dr[aPrefix[i] + "_PEreductionM2"]);

				this.altazo.CO2emissionsD = Convert.ToDouble(dr[aPrefix[i] + "_CO2emissionsD"]);
				this.altazo.EnergyCostD = Convert.ToDouble(dr[aPrefix[i] + "_EnergyCostD"]);
				this.altazo.PrimaryEnergyD = Convert.ToDouble(dr[aPrefix[i] + "_PrimaryEnergyD"]);
				this.altazo.CO2reductionD = Convert.ToDouble(dr[aPrefix[i] + "_CO2reductionD"]);
				this.altazo.CostSavingD = Convert.ToDouble(dr[aPrefix[i] + "_CostSavingD"]);
				this.altazo.PEreductionD = Convert.ToDouble(dr[aPrefix[i] + "_PEreductionD"]);
			}
		}

		/// <summary>
		/// Loads the cost and unit for each of the 22 measures from the ALTAZO_IndicativeCosts source.
		/// If it cannot be opened, every measure gets cost 0 and an empty unit, so later code
		/// always sees all 22 slots set.
		/// </summary>
		private void CarbonInHomes_IndicativeCosts_Load()
		{
            // A fresh interface object per call. The reader is only closed in the branch where
            // opening succeeded.
            SAP2005SqlInterface objSql = new SAP2005SqlInterface();
            SqlDataReader dr = null;

            // All measures are read from the single current row that sqlOpenDR leaves dr on, one
            // pair of columns per letter, such as "A_IndicativeCost" and "A_UOM".
            if (objSql.sqlOpenDR(ref dr, "ALTAZO_IndicativeCosts"))
			{
                for (int i = 0; i <= sCarbonInHomes_IndicativeCosts.NoOfImprovements; i++)
				{
					this.altazoIC.SelectedIndex = i;

					// A DBNull cost throws InvalidCastException here, while a DBNull unit becomes
					// "".
					this.altazoIC.IndicativeCost = Convert.ToDouble(dr[this.aPrefix[i] + "_IndicativeCost"]);
					this.altazoIC.UOM = Convert.ToString(dr[this.aPrefix[i] + "_UOM"]);
				}

                // Closing happens only on this path, because dr was never opened in the else
                // branch.
                objSql.sqlCloseDR(ref dr);
			}
			else
			{
                // Fills every slot with zero cost so that callers never meet a slot that was left
                // unset.
                for (int i = 0; i <= sCarbonInHomes_IndicativeCosts.NoOfImprovements; i++)
				{
					this.altazoIC.SelectedIndex = i;

					this.altazoIC.IndicativeCost = 0;
					this.altazoIC.UOM = "";
				}
			}
		}

		private void Form_Load(object sender, EventArgs e)
		{
			// Runs once the form is shown, so the controls exist before NewAssessment sets them
			// up.
			this.NewAssessment();
		}

		public void Form_HelpButtonClicked(object sender, CancelEventArgs e)
		{
			// Same topic as the F1 handler below, so the title-bar help button and F1 behave
			// identically.
			Utilities.ShowHelp("UserControlRdSAP2005");
		}

		private void Form_HelpRequested(object sender, HelpEventArgs e)
		{
			Utilities.ShowHelp("UserControlRdSAP2005");
		}

		/// <summary>
		/// Checks run in a fixed order and stop at the first failure, which focuses the offending
		/// control and shows a message. The result is true only when every field check passes and,
		/// when intProjectCode is 0, the assessment name is not already present in
		/// P_CarbonInHomes_Def.
		/// </summary>
		private bool ValidateData()
		{
            SAP2005SqlInterface objSql = new SAP2005SqlInterface();
            string sqlTable;
			string sqlFilter;

            // Starts false, so any branch other than the final else leaves the result false.
            bool flOk = false;

            // Only an exactly empty string fails, so a name made only of spaces passes this test.
            if (this.AssessmentName.Text == "")
			{
                // Status................... Check
                this.AssessmentName.Focus();
                this.objGeneral.StopMessage("Invalid Assessment Name");
			}
			else if (this.AssessmentType.Text == "")
			{
                // Status................... Check
                this.AssessmentType.Focus();
                this.objGeneral.StopMessage("Invalid Assessment Type");
			}
			else if (this.SubsetType.Text == "")
			{
                // Status................... Check
                this.SubsetType.Focus();
                this.objGeneral.StopMessage("Invalid Subset Type");
			}
			else if (this.SubsetName.Text == "")
			{
                // Status................... Check
                this.SubsetName.Focus();
                this.objGeneral.StopMessage("Invalid Subset Name");
			}
			else if ((this.AssessmentType.Text == strAssessmentType_Actual) && (this.DatasetType.Text == strDatasetType_Actual) && (this.DatasetName.Text == ""))
			{
                // Status................... Check
                this.DatasetName.Focus();
                this.objGeneral.StopMessage("Invalid Dataset Name");
			}
			else if ((this.A_Selected.Checked == false) && (this.B_Selected.Checked == false) && (this.C_Selected.Checked == false) && (this.D_Selected.Checked == false) && (this.E_Selected.Checked == false) && (this.F_Selected.Checked == false) && (this.G_Selected.Checked == false) && (this.H_Selected.Checked == false) && (this.I_Selected.Checked == false) && (this.J_Selected.Checked == false) && (this.K_Selected.Checked == false) && (this.L_Selected.Checked == false) && (this.M_Selected.Checked == false) && (this.N_Selected.Checked == false) && (this.O_Selected.Checked == false) && (this.P_Selected.Checked == false) && (this.Q_Selected.Checked == false) && (this.R_Selected.Checked == false) && (this.S_Selected.Checked == false) && (this.T_Selected.Checked == false) && (this.U_Selected.Checked == false) && (this.V_Selected.Checked == false))
			{
                // Status................... Check
                this.A_Selected.Focus();
                this.objGeneral.StopMessage("At Least One Improvement Measure MUST be Selected");
			}
            else
            {
                flOk = true;
            }

            // ok....................... Check
            if (flOk && (this.intProjectCode == 0))
			{
                sqlTable = "P_CarbonInHomes_Def";
                // The typed name is passed through sqlText before being joined into the filter
                // string.
                sqlFilter = "AssessmentName = " + objSql.sqlText(this.AssessmentName.Text);
                // Any existing row with this name turns the result back to false.
                if (objSql.sqlHasRecords(sqlTable, sqlFilter))
				{
					// Status............... Reset
					flOk = false;
                    
					this.AssessmentName.Focus();
					this.objGeneral.StopMessage("Duplicate Assessment Name");
				}
			}

            return flOk;
		}

		private void ClearImprovementValues()
		{
			// Layout is suspended so that the many text changes below cause a single layout pass
			// at ResumeLayout(true).
			this.tlpImprovements.SuspendLayout();

			// Dataset*
			this.TotalCount.Text = "0";
			this.ErrorCount.Text = "0";

			// Current_**
			this.Current_CO2emissions.Text = "";
			this.Current_EnergyCost.Text = "";
			this.Current_SAPvalue.Text = "";
			this.Current_EIvalue.Text = "";
			this.Current_PrimaryEnergy.Text = "";

			// Potential_**
			this.Potential_CO2emissions.Text = "";
			this.Potential_CO2reduction.Text = "";
			this.Potential_EnergyCost.Text = "";
			this.Potential_CostSaving.Text = "";
			this.Potential_SAPvalue.Text = "";
			this.Potential_SAPchange.Text = "";
			this.Potential_EIvalue.Text = "";
			this.Potential_EIchange.Text = "";
			this.Potential_PrimaryEnergy.Text = "";

			// Enhanced_**
			this.Enhanced_CO2emissions.Text = "";
			this.Enhanced_CO2reduction.Text = "";
			this.Enhanced_EnergyCost.Text = "";
			this.Enhanced_CostSaving.Text = "";
			this.Enhanced_SAPvalue.Text = "";
			this.Enhanced_SAPchange.Text = "";
			this.Enhanced_EIvalue.Text = "";
			this.Enhanced_EIchange.Text = "";
			this.Enhanced_PrimaryEnergy.Text = "";

            // **_**
            Label lbl;
            // Labels are found by name inside tlpImprovements. Controls[name] returns null for a
            // missing name, so a letter without, for example, a "_Payback" label fails with
            // NullReferenceException, and a non-Label control with that name fails the cast.
            for (int i = 0; i <= sCarbonInHomes_Results.NoOfImprovements; i++)
			{
				// A.. V.. _AffectedCount
				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_AffectedCount"];
				lbl.Text = "";
				// Tooltips are reapplied on every clear, which resets them to this fixed wording.
				this.ttMain.SetToolTip(lbl, "Show the List of Dwellings Affected\nby this Improvement Measure.");

				// A.. V.. _SelectedCount
				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SelectedCount"];
				lbl.Text = "";
				this.ttMain.SetToolTip(lbl, "Update the List of Selected Dwellings Affected\nby this Improvement Measure.");

				// Only the visible per-measure values are blanked here. The M2 and D variants held
				// in altazo are not touched.
				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CO2reduction"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CO2emissions"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_CostSaving"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EnergyCost"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SAPvalue"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_SAPchange"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EIvalue"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_EIchange"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_IndicativeCost"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_Payback"];
				lbl.Text = "";

				lbl = (Label)this.tlpImprovements.Controls[this.aPrefix[i] + "_PrimaryEnergy"];
				lbl.Text = "";
			}

			// Passing true forces the layout pass that was held back while the texts changed.
			this.tlpImprovements.ResumeLayout(true);
		}

		/// <summary>
		/// Switches the improvements header between two layouts. When fNotional is true, the
		/// UseTotalDwellingsSelected checkbox appears at column 5, row 0, lblAffectedCount shrinks
		/// to one column, and the payback and cost headers get their text. When false, the checkbox
		/// moves to (0,1) and is hidden, the count header widens to three columns, and both headers
		/// are blanked.
		/// </summary>
		private void AdjustColumnHeaders(bool fNotional)
		{
			if (fNotional == true)
			{
				this.tlpImprovements.SetCellPosition(this.UseTotalDwellingsSelected, new TableLayoutPanelCellPosition(5, 0));
				this.tlpImprovements.SetColumnSpan(this.lblAffectedCount, 1);

				this.UseTotalDwellingsSelected.Visible = true;

                this.lblPayback.Text = "Payback\nPeriod\n(years)";
                this.lblIndicativeCost.Text = "Improvement\nCost\n(£)";
			}
			else
			{
				this.tlpImprovements.SetCellPosition(this.UseTotalDwellingsSelected, new TableLayoutPanelCellPosition(0, 1));
				this.tlpImprovements.SetColumnSpan(this.lblAffectedCount, 3);

				this.UseTotalDwellingsSelected.Visible = false;

                this.lblPayback.Text = "";
                this.lblIndicativeCost.Text = "";
			}
		}

		/// <summary>
		/// Returns two strings through ref parameters. strSQL is the full SELECT with ORDER BY, and
		/// strSQL2 is only the FROM and WHERE part, so callers can reuse the same join and filter.
		/// For example, with an Actual assessment, an Actual dataset and SubsetType "District
		/// Name", strSQL becomes "SELECT P_Data_RDSAP.* FROM [Surveys - Districts] INNER JOIN
		/// [Surveys - Properties] ... WHERE ([Surveys - Districts].DistrictName = &lt;sqlText of
		/// SubsetName&gt;) ORDER BY [Surveys - Properties].PropertyCode".
		/// </summary>
		private void GetCalculationSQL(ref string strSQL, ref string strSQL2)
		{
            SAP2005SqlInterface objSql = new SAP2005SqlInterface();

            //  [AssessmentType]:   Actual |
            //                      Notional

            //  [DatasetType]:      Actual |
            //                      Reference

            //  [SubsetType]:       All Properties |*
            //                      District Name |*
            //                      Estate Name |*
            //                      Block Name |*
            //                      Property Type |
            //                      Selected Properties

            string strDataTable;
			// Pieces start empty. An unrecognised SubsetType therefore leaves strSQL as just the
			// ORDER BY clause and strSQL2 empty.
			string strFields = "";
			string strFrom = "";
			string strWhere = "";

			// (1) ..................... DatasetType

			if ((this.AssessmentType.Text == strAssessmentType_Actual) && (this.DatasetType.Text == strDatasetType_Reference))
			{
				// ...................... Notice: this will always be Data_RdSAP_Reference
				strDataTable = "P_Data_RDSAP_Reference";
			}
			else
			{
				// ...................... Notice: this will always be Data_RdSAP
				strDataTable = "P_Data_RDSAP";
			}

			// (2) ..................... SubsetType

			// [SubsetType]: All Properties
			string strSQL_SubsetType = this.SubsetType.Text;

			// No WHERE clause, so every property with a matching data row is selected.
			if (strSQL_SubsetType == "All Properties")
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Surveys - Properties] INNER JOIN ";
				// The inner join keeps only properties that have a row in the chosen data table.
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				strWhere = "";
			}
			else if (strSQL_SubsetType == "District Name") // [SubsetType]: District Name
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Surveys - Districts] INNER JOIN ";
				strFrom = strFrom + "[Surveys - Properties] ON [Surveys - Districts].DistrictCode = [Surveys - Properties].DistrictCode INNER JOIN ";
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				// SubsetName is the filter value for the District, Estate, Block and Property Type
				// branches, always matched by exact name.
				strWhere = "WHERE ([Surveys - Districts].DistrictName = " + objSql.sqlText(this.SubsetName.Text) + ")";
			}
			else if (strSQL_SubsetType == "Estate Name") // [SubsetType]: Estate Name
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Surveys - Estates] INNER JOIN ";
				strFrom = strFrom + "[Surveys - Properties] ON [Surveys - Estates].EstateCode = [Surveys - Properties].EstateCode INNER JOIN ";
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				strWhere = "WHERE ([Surveys - Estates].EstateName = " + objSql.sqlText(this.SubsetName.Text) + ")";
			}
			else if (strSQL_SubsetType == "Block Name") // [SubsetType]: Block Name
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Surveys - Blocks] INNER JOIN ";
				strFrom = strFrom + "[Surveys - Properties] ON [Surveys - Blocks].BlockCode = [Surveys - Properties].BlockCode INNER JOIN ";
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				strWhere = "WHERE ([Surveys - Blocks].BlockName = " + objSql.sqlText(this.SubsetName.Text) + ")";
			}
			else if (strSQL_SubsetType == "Property Type") // [SubsetType]: Property Type
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Surveys - Archetypes] INNER JOIN ";
				strFrom = strFrom + "[Surveys - Properties] ON [Surveys - Archetypes].ArchetypeCode = [Surveys - Properties].ArchetypeCode INNER JOIN ";
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				strWhere = "WHERE ([Surveys - Archetypes].ArchetypeName = " + objSql.sqlText(this.SubsetName.Text) + ")";
			}
			else if (strSQL_SubsetType == "Selected Properties") // [SubsetType]: Selected Properties
			{
				strFields = "SELECT " + strDataTable + ".* ";
				strFrom = "FROM [Property Details - Selected Properties - List] INNER JOIN ";
				strFrom = strFrom + "[Surveys - Properties] ON [Property Details - Selected Properties - List].PropertyCode = [Surveys - Properties].PropertyCode INNER JOIN ";
				strFrom = strFrom + strDataTable + " ON [Surveys - Properties].PropertyCode = " + strDataTable + ".PropertyCode ";
				// Filters by the current SQL user name rather than SubsetName, so each user sees
				// only their own selection list.
				strWhere = "WHERE ([Property Details - Selected Properties - List].UserName = " + objSql.sqlText(SystemSettings.SQLUsername) + ")";
			}

			// (3) ..................... Generate

			string strOrder = " ORDER BY [Surveys - Properties].PropertyCode";

			// .......................... Assign values
			strSQL = strFields + strFrom + strWhere + strOrder;
			// Leaves out both SELECT and ORDER BY, so the caller must add its own select list.
			strSQL2 = strFrom + strWhere;
		}

		/// <summary>
		/// Returns true when the measure's checkbox is ticked and either UseTotalDwellingsSelected
		/// is off or strPropertyCode is in aSelectedPropertyCodes. For example, with "C_Selected"
		/// and UseTotalDwellingsSelected both ticked and codes {"P001","P007"}, "P007" gives index
		/// 1 and true, while "P003" gives a negative index and false.
		/// </summary>
		private bool IsImprovementAndDwellingSelected(string strLetter, ref string[] aSelectedPropertyCodes, string strPropertyCode)
		{
			// A missing "_Selected" control for strLetter yields null here, and the Checked test
			// below then throws NullReferenceException.
			EnhancedCheckBox chk = (EnhancedCheckBox)this.tlpImprovements.Controls[strLetter + "_Selected"];

			if (chk.Checked == true)
			{
				if (this.UseTotalDwellingsSelected.Checked == true)
				{
					// Array.BinarySearch uses the default string comparer, so the array must
					// already be sorted in that order or present codes may be missed. A null array
					// throws ArgumentNullException.
					return (Array.BinarySearch(aSelectedPropertyCodes, strPropertyCode) >= 0);
				}
				else
				{
					// With UseTotalDwellingsSelected off, every dwelling counts once the measure
					// is ticked, and the array is not consulted.
					return true;
				}
			}
			else
			{
				return false;
			}
		}
	}
}
